''' <summary>
''' Shows scanned directory accounts in a grid and acts on the rows whose first-column check box is
''' ticked. Each of those rows keeps a DirectoryEntry in that cell's Tag. The disable, enable,
''' delete and move handlers work on those entries, either through
''' AccountOptionsPanel.SetAccountEnabled or on the entry directly. They then ask Host to run a new
''' scan when MainForm.ScanThread is Nothing. Export handlers turn the grid into text with
''' FormatGrid, which calls FormatRecord once for the header and once per row. That text goes to a
''' temporary file opened in a viewer, or to a file picked in a save dialog.
''' </summary>
Public Class DirectoryBrowserControl

    Public Const AccessDeniedMessage As String = "You have no appropriate rights to perform this operation"

    ''' <summary>
    ''' Set by the owning form; the refresh, action and move handlers call through it, so it must be
    ''' assigned before any of them runs.
    ''' </summary>
    Public Host As MainForm

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "Context Menu Handlers"

    Private Sub RefreshLink_Click(ByVal Sender As Object, ByVal e As EventArgs)
        ' A hidden grid makes refresh a no-op; otherwise the scan reruns with the account kind
        ' currently chosen in Host.OuBrowser.
        If Not Grid.Visible Then Exit Sub
        Host.RunScan(Host.OuBrowser.AccountKind)
    End Sub

    Private Sub Link_MouseHover(ByVal Sender As Object, ByVal e As System.EventArgs)
        CType(Sender, Label).ForeColor = Color.Blue
    End Sub

    Private Sub Link_MouseLeave(ByVal Sender As Object, ByVal e As System.EventArgs)
        CType(Sender, Label).ForeColor = Color.FromKnownColor(KnownColor.ControlText)
    End Sub

    Private Sub Grid_Paint(ByVal Sender As Object, ByVal e As PaintEventArgs)

    End Sub

    Private Sub DisableMenuItem_Click(ByVal Sender As Object, ByVal e As EventArgs)
        ' EndEdit commits a pending check-box edit, so the loop reads each row's current state;
        ' every column-0 value must give "True" or "False" through ToString for Boolean.Parse.
        Grid.EndEdit()
        For Each Row As DataGridViewRow In Grid.Rows
            If Boolean.Parse(Row.Cells(0).Value.ToString) Then AccountOptionsPanel.SetAccountEnabled(CType(Row.Cells(0).Tag, System.DirectoryServices.DirectoryEntry), False)
        Next
        ' A rescan with the last scan type runs only when MainForm.ScanThread is Nothing;
        ' otherwise the grid stays as it is.
        If MainForm.ScanThread Is Nothing Then
            Host.RunScan(MainForm._ScanType.ToString)
        End If
    End Sub

    Private Sub EnableMenuItem_Click(ByVal Sender As Object, ByVal e As EventArgs)
        Grid.EndEdit()
        For Each Row As DataGridViewRow In Grid.Rows
            If Boolean.Parse(Row.Cells(0).Value.ToString) Then AccountOptionsPanel.SetAccountEnabled(CType(Row.Cells(0).Tag, System.DirectoryServices.DirectoryEntry), True)
        Next
        If MainForm.ScanThread Is Nothing Then
            Host.RunScan(MainForm._ScanType.ToString)
        End If
    End Sub

    Private Sub DeleteMenuItem_Click(ByVal Sender As Object, ByVal e As EventArgs)
        Grid.EndEdit()
        For Each Row As DataGridViewRow In Grid.Rows
            ' Each checked row has its own Try, so one failure shows a message and the remaining
            ' rows are still processed; DeleteTree removes the entry together with its children.
            If Boolean.Parse(Row.Cells(0).Value.ToString) Then
                Dim curr As System.DirectoryServices.DirectoryEntry = CType(Row.Cells(0).Tag, System.DirectoryServices.DirectoryEntry)
                Try
                    curr.DeleteTree()
                    curr.CommitChanges()
                Catch ex As Exception
                    ShowError(UiStrings.DeleteErrorPrefix & ex.Message)
                End Try

            End If
        Next

        If MainForm.ScanThread Is Nothing Then
            Host.RunScan(MainForm._ScanType.ToString)
        End If
    End Sub

    Private Shared Sub ShowError(ByVal Message As String)
        MessageBox.Show(Message, UiStrings.ErrorCaption, MessageBoxButtons.OK, MessageBoxIcon.Hand)
    End Sub

    Private Sub MoveToMenuItem_Click(ByVal Sender As Object, ByVal e As EventArgs)
        Grid.EndEdit()
        Dim Picker As New OuPickerForm
        Picker.OuTreeView.ImageList = Host.Icons
        ' The picker reuses Host's icons and is filled from the main browser's tree through
        ' MainForm.CopyNodes.
        MainForm.CopyNodes(Host.OuBrowser.OuTreeView.Nodes, Picker.OuTreeView.Nodes)

        If Picker.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Mono destroys a closed dialog's handles, and a tree view without one reports no
            ' selected node until its handle is made again.
            Picker.OuTreeView.Handle.ToString()
            ' The selected node's Tag holds the path string for the new parent. One parent entry
            ' is shared by every move and disposed after the loop.
            Dim NewParent As New System.DirectoryServices.DirectoryEntry(DirectCast(Picker.OuTreeView.SelectedNode.Tag, String))
            Dim Row As DataGridViewRow
            For Each Row In Grid.Rows
                If Boolean.Parse(Row.Cells(0).Value.ToString) Then
                    Dim Entry As System.DirectoryServices.DirectoryEntry = CType(Row.Cells(0).Tag, System.DirectoryServices.DirectoryEntry)
                    ' As with delete, one failed move shows a message and the loop goes on.
                    Try
                        Entry.MoveTo(NewParent)
                        Entry.CommitChanges()
                    Catch ex As Exception
                        ShowError(UiStrings.MoveErrorPrefix & ex.Message)
                    End Try
                End If
            Next
            NewParent.Dispose()

            If MainForm.ScanThread Is Nothing Then
                Host.RunScan(MainForm._ScanType.ToString)
            End If
        End If
        ' Runs whether the dialog was accepted or cancelled.
        Picker.Dispose()
    End Sub

    Private Sub ExportMenu_Opening(ByVal Sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)

    End Sub
#End Region

    ''' <summary>
    ''' Fields are joined by a tab or by a semicolon. In semicolon mode each field that is not
    ''' Nothing is quoted after its quote marks are escaped; a Nothing field leaves an empty slot.
    ''' For example, {"a", Nothing, "b"} gives "a";;"b" in semicolon mode, and a, two tabs, b in tab
    ''' mode.
    ''' </summary>
    Public Shared Function FormatRecord(ByVal fields As String(), ByVal tabSeparated As Boolean) As String
        Dim sb As New System.Text.StringBuilder
        Dim first As Boolean = True
        Dim s As String

        For Each s In fields
            If first Then
                first = False
            Else
                sb.Append(If(tabSeparated, ControlChars.Tab, ";"c))
            End If
            If s IsNot Nothing Then
                sb.Append(If(tabSeparated, s, ControlChars.Quote & s.Replace(UiStrings.QuoteMark, UiStrings.EscapedQuoteMark) & ControlChars.Quote))
            End If
        Next
        Return sb.ToString
    End Function

    Public Shared Function FormatGrid(ByVal dgv As DataGridView, ByVal tabSeparated As Boolean) As String
        ' Column 0, the check box, is skipped, so the array holds ColumnCount - 1 entries; with 4
        ' columns it is fields(2), filled from columns 1 to 3.
        Dim fields(dgv.ColumnCount - 2) As String
        Dim c As Integer

        For c = 1 To dgv.ColumnCount - 1
            fields(c - 1) = dgv.Columns(c).HeaderText
        Next
        Dim text As String = FormatRecord(fields, tabSeparated) & UiStrings.HeaderLineEnd
        Dim r As DataGridViewRow
        ' Every row overwrites all slots of the same array. Cell values are DirectCast to String,
        ' so these columns must hold strings or Nothing.
        For Each r In dgv.Rows
            For c = 1 To dgv.ColumnCount - 1
                fields(c - 1) = DirectCast(r.Cells(c).Value, String)
            Next
            text = text & FormatRecord(fields, tabSeparated) & UiStrings.RowLineEnd
        Next
        Return text
    End Function

    Private Sub ViewMenuItem_Click(ByVal Sender As Object, ByVal e As EventArgs)
        ' A new Guid in the file name keeps repeated views from overwriting one another. The file
        ' is written in the system default encoding before ViewerProgram is started on it.
        Dim path As String = System.Environment.GetEnvironmentVariable(UiStrings.TempVariable) & UiStrings.PathSeparator & System.Guid.NewGuid().ToString & UiStrings.ExportFileExtension
        System.IO.File.WriteAllText(path, FormatGrid(Grid, False), System.Text.Encoding.Default)
        System.Diagnostics.Process.Start(UiStrings.ViewerProgram, UiStrings.ViewerArguments & path & ControlChars.Quote)
    End Sub

    Private Sub SaveMenuItem_Click(ByVal Sender As Object, ByVal e As EventArgs)
        ' Saving uses the quoted semicolon form; SaveTextMenuItem_Click writes the tab form
        ' instead.
        If FileExport.ShowDialog() = DialogResult.OK Then System.IO.File.WriteAllText(FileExport.FileName, FormatGrid(Grid, False), System.Text.Encoding.Default)
    End Sub

    Private Sub SaveTextMenuItem_Click(ByVal Sender As Object, ByVal e As EventArgs)
        If TextExport.ShowDialog = DialogResult.OK Then
            System.IO.File.WriteAllText(TextExport.FileName, FormatGrid(Grid, True), System.Text.Encoding.Default)
        End If
    End Sub

    Private Sub FixLink_Click(ByVal Sender As Object, ByVal e As EventArgs)
        GridTools.Fix(Grid)
    End Sub

    Private Sub CancelButton_Click(ByVal Sender As Object, ByVal e As EventArgs)
        Try
            ' Any exception is swallowed here, including the NullReferenceException raised when
            ' ScanThread is Nothing.
            MainForm.ScanThread.Abort()
        Catch

        End Try
    End Sub

    Private Sub ActionsLink_Click(ByVal Sender As Object, ByVal e As EventArgs)
        ' Both menus open at the current mouse position rather than at the link.
        ActionsMenu.Show(Control.MousePosition)
    End Sub

    Private Sub ExportLink_Click(ByVal Sender As Object, ByVal e As EventArgs)
        ExportMenu.Show(Control.MousePosition)
    End Sub

End Class
