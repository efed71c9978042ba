''' <summary>
''' Lists the domain controllers for each selected source item and keeps a table of excluded
''' controller names. Each selection change rebuilds the target list and checks every controller
''' that is not in _excludedItems. The refresh button writes check-state changes back into that
''' table and saves settings through Store, which must be assigned first.
''' </summary>
Public Class ItemPickerPanel

    Public Store As MainForm

    Private Sub SourceList_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        targetList.Clear()
        Dim sourceItem As ListViewItem

        Dim controller As String
        Dim targetItem As ListViewItem

        For Each sourceItem In _sourceList.SelectedItems
            For Each controller In ActiveDirectoryHelper.GetDomainControllerNames(sourceItem.Text, MainForm.UserName, MainForm.Password)
                targetItem = targetList.Items.Add(controller)
                targetItem.ImageIndex = 3
                targetItem.ToolTipText = sourceItem.Text
                targetItem.Checked = Not Me._excludedItems.ContainsKey(controller)
            Next
        Next
    End Sub

    Public _excludedItems As New Hashtable(1024, 0.5F)

    'listview
    Private Sub RefreshButton_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim item As ListViewItem
        For Each item In targetList.Items
            ' Skips items that already agree with the table, so Add never meets an existing key.
            If item.Checked <> Me._excludedItems.ContainsKey(item.Text) Then
                Continue For
            End If

            If item.Checked Then
                Me._excludedItems.Remove(item.Text)
            Else
                Me._excludedItems.Add(item.Text, Nothing)
            End If
        Next


        Me.Store.SaveSettings()


    End Sub

    Sub New()
        MyBase.New()

        '此调用是 Windows Form 设计器所必需的。
        InitializeComponent()

    End Sub


End Class
