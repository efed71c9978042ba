Public Class ItemPickerPanel

    Public Store As MainForm

    Private Sub SourceList_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Clear first, or names from the previous selection would stay listed with the new ones.
        targetList.Clear()
        Dim var_item As ListViewItem

        Dim iter_item_field As String
        Dim cur_ListView As ListViewItem

        For Each var_item In _sourceList.SelectedItems
            ' Each selected source adds its own names. A name found under two sources is listed
            ' twice, and each copy's tooltip shows its source.
            For Each iter_item_field In ActiveDirectoryHelper.GetOrganizationalUnitNames(var_item.Text, MainForm.SearchRoot, MainForm.SearchFilter)
                cur_ListView = targetList.Items.Add(iter_item_field)
                cur_ListView.ImageIndex = 3
                cur_ListView.ToolTipText = var_item.Text
                ' Ticked unless excluded, so names never seen before start ticked.
                cur_ListView.Checked = Not Me._excludedItems.ContainsKey(iter_item_field)
            Next
        Next
    End Sub

    Public _excludedItems As New Hashtable(1024, 0.5F)

    'listview
    Private Sub listNormalVisual(ByVal sender As Object, ByVal e As EventArgs)
        Dim var_idx As ListViewItem
        For Each var_idx In targetList.Items
            ' Skip items whose tick already agrees with the table. Only ticked-but-excluded or
            ' unticked-but-not-excluded items get past this. That means Add never meets a
            ' duplicate key.
            If var_idx.Checked <> Me._excludedItems.ContainsKey(var_idx.Text) Then
                Continue For
            End If

            If var_idx.Checked Then
                Me._excludedItems.Remove(var_idx.Text)
            Else
                Me._excludedItems.Add(var_idx.Text, Nothing)
            End If
        Next


        ' Saves every time, even when nothing changed.
        Me.Store.SaveSettings()


    End Sub

    Sub New()
        MyBase.New()

        '此调用是 Windows Form 设计器所必需的。
        InitializeComponent()

    End Sub


End Class
