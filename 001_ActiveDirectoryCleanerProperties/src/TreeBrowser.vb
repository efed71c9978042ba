''' <summary>
''' Container browser: the domains list, the chosen domain's container tree and the tree of the
''' containers chosen for a scan. Each node's Tag holds its LDAP path. The chosen tree has one
''' top-level node per domain, and the chosen containers (with their subtrees) below it.
''' </summary>
Public Class TreeBrowser

    ''' <summary>
    ''' The account kind the browser was opened for. Refresh and Start read it.
    ''' </summary>
    Public SelectedPath As String = String.Empty

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Choosing a domain loads its whole container tree. The first item is the prompt.
    ''' </summary>
    Private Sub Domains_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        OuTreeView.Nodes.Clear()
        If រ.SelectedIndex < 1 Then Exit Sub
        Cursor.Current = Cursors.WaitCursor
        Dim domain As String = CStr(រ.SelectedItem)
        Dim root As System.DirectoryServices.DirectoryEntry = ActiveDirectoryHelper.ConnectToDomain(domain, UiStrings.ហᙂ, MainForm.SearchRoot, MainForm.SearchFilter)
        If root IsNot Nothing Then
            Dim node As TreeNode = OuTreeView.Nodes.Add(domain)
            node.Tag = root.Path
            node.ImageIndex = ActiveDirectoryHelper.GetObjectKind(root.Name)
            node.SelectedImageIndex = node.ImageIndex
            LoadChildren(node)
            node.Expand()
        End If
        Cursor.Current = Cursors.Default
    End Sub

    Private Shared Sub LoadChildren(ByVal parent As TreeNode)
        Dim children As Hashtable = ActiveDirectoryHelper.GetChildEntries(CStr(parent.Tag))
        If children Is Nothing Then Exit Sub
        Dim names As New ArrayList(children.Keys)
        names.Sort()
        For Each name As String In names
            Dim node As TreeNode = parent.Nodes.Add(name)
            node.Tag = children(name)
            node.ImageIndex = ActiveDirectoryHelper.GetObjectKind(name)
            node.SelectedImageIndex = node.ImageIndex
            LoadChildren(node)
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
        For Each node As TreeNode In អ.Nodes
            If node.Text = domainNode.Text Then top = node
        Next
        If top Is Nothing Then
            top = អ.Nodes.Add(domainNode.Text)
            top.Tag = domainNode.Tag
            top.ImageIndex = domainNode.ImageIndex
            top.SelectedImageIndex = domainNode.ImageIndex
        End If
        If selected Is domainNode Then
            top.Nodes.Clear()
            MainForm.CopyNodes(selected.Nodes, top.Nodes)
        Else
            Dim copy As TreeNode = top.Nodes.Add(selected.Text)
            copy.Tag = selected.Tag
            copy.ImageIndex = selected.ImageIndex
            copy.SelectedImageIndex = selected.ImageIndex
            MainForm.CopyNodes(selected.Nodes, copy.Nodes)
        End If
        top.Expand()
    End Sub

    ''' <summary>
    ''' Removes the selected node, with its subtree, from the chosen tree.
    ''' </summary>
    Private Sub RemoveButton_Click(ByVal sender As Object, ByVal e As EventArgs)
        If អ.SelectedNode IsNot Nothing Then អ.SelectedNode.Remove()
    End Sub

End Class
