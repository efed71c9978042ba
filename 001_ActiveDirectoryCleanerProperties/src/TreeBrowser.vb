''' <summary>
''' Container browser: the domains list, the chosen domain's container tree and the tree of the
''' containers chosen for a scan. Each node's Tag holds its LDAP path. The chosen tree has one
''' top-level node per domain, and the chosen containers (with their subtrees) below it.
''' </summary>
Public Class TreeBrowser

    ''' <summary>
    ''' The account kind the browser was opened for. Refresh and Start read it.
    ''' </summary>
    Public AccountKind As String = String.Empty

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Choosing a domain loads its whole container tree. The first item is the prompt.
    ''' </summary>
    Private Sub Domains_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        OuTreeView.Nodes.Clear()
        If DomainsCombo.SelectedIndex < 1 Then Exit Sub
        Cursor.Current = Cursors.WaitCursor
        Dim domain As String = CStr(DomainsCombo.SelectedItem)
        Dim root As System.DirectoryServices.DirectoryEntry = ActiveDirectoryHelper.ConnectToDomain(domain, UiStrings.DefaultNamingContext, MainForm.UserName, MainForm.Password)
        If root IsNot Nothing Then
            Dim node As TreeNode = AddNode(OuTreeView.Nodes, domain, root.Path, ActiveDirectoryHelper.GetObjectKind(root.Name))
            LoadChildren(node)
            node.Expand()
        End If
        Cursor.Current = Cursors.Default
    End Sub

    Private Shared Function AddNode(ByVal nodes As TreeNodeCollection, ByVal text As String, ByVal tag As Object, ByVal imageIndex As Integer) As TreeNode
        Dim node As TreeNode = nodes.Add(text)
        node.Tag = tag
        node.ImageIndex = imageIndex
        node.SelectedImageIndex = imageIndex
        Return node
    End Function

    Private Shared Sub LoadChildren(ByVal parent As TreeNode)
        Dim children As Hashtable = ActiveDirectoryHelper.GetChildEntries(CStr(parent.Tag))
        If children Is Nothing Then Exit Sub
        Dim names As New ArrayList(children.Keys)
        names.Sort()
        For Each name As String In names
            LoadChildren(AddNode(parent.Nodes, name, children(name), ActiveDirectoryHelper.GetObjectKind(name)))
        Next
    End Sub

    ''' <summary>
    ''' Copies the selected container with its subtree below the chosen tree's node of its domain.
    ''' The domain's own node adds everything below it.
    ''' </summary>
    Private Sub AddButton_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim selected As TreeNode = OuTreeView.SelectedNode
        If selected Is Nothing Then Exit Sub
        Dim domainNode As TreeNode = selected
        While domainNode.Parent IsNot Nothing
            domainNode = domainNode.Parent
        End While
        Dim top As TreeNode = Nothing
        For Each node As TreeNode In ChosenTreeView.Nodes
            If node.Text = domainNode.Text Then top = node
        Next
        If top Is Nothing Then
            top = AddNode(ChosenTreeView.Nodes, domainNode.Text, domainNode.Tag, domainNode.ImageIndex)
        End If
        If selected Is domainNode Then
            top.Nodes.Clear()
            MainForm.CopyNodes(selected.Nodes, top.Nodes)
        Else
            Dim copy As TreeNode = AddNode(top.Nodes, selected.Text, selected.Tag, selected.ImageIndex)
            MainForm.CopyNodes(selected.Nodes, copy.Nodes)
        End If
        top.Expand()
    End Sub

    ''' <summary>
    ''' Removes the selected node, with its subtree, from the chosen tree.
    ''' </summary>
    Private Sub RemoveButton_Click(ByVal sender As Object, ByVal e As EventArgs)
        If ChosenTreeView.SelectedNode IsNot Nothing Then ChosenTreeView.SelectedNode.Remove()
    End Sub

End Class
