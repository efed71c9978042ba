Imports System.DirectoryServices

''' <summary>
''' One test per job of the program, run from MainForm against the two stand-in domain
''' controllers localhost:3891 and localhost:3892 of example.test.
''' </summary>
Public Class JobTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test drives its own freshly shown
    ''' window.
    ''' </summary>
    Private ReadOnly form As MainForm

    Public Sub New()
        ' ShowForm deletes the settings file first, so each test starts from default ticks, no
        ' saved user and no excluded controllers.
        form = ShowForm()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Waiting first lets a running scan thread finish handing its writes to the window before
        ' the window is closed.
        WaitForScan()
        form.Close()
        form.Dispose()
        ' UserName and Password are Shared on MainForm, so they would carry over into the next
        ' test unless they are cleared here.
        MainForm.UserName = Nothing
        MainForm.Password = Nothing
    End Sub

    <Fact>
    Public Sub ConnectKeepsCredentialsAndSavesThePasswordProtected()
        Dim connect As CredentialsPanel = Part(Of CredentialsPanel)(form, "nav_connect")
        Click(form, "btnConnect")
        Assert.True(connect.Visible)
        ' Typing into the two boxes updates the shared credentials at once, without any confirm
        ' button, as the next two asserts show.
        connect.UserNameTextBox.Text = "Administrator"
        connect.PasswordTextBox.Text = "Secret123"
        Assert.Equal("Administrator", MainForm.UserName)
        Assert.Equal("Secret123", MainForm.Password)
        Click(form, "btnShowDomains")
        form.nav_domaincontrollers1._sourceList.Items(0).Selected = True
        ' The controller lookup for example.test binds with the credentials just typed and finds
        ' both controllers.
        Assert.Equal(2, form.nav_domaincontrollers1.targetList.Items.Count)
        form.SaveSettings()
        Dim lines() As String = IO.File.ReadAllLines(SettingsPath)
        Assert.Equal("Administrator", lines(2))
        Assert.DoesNotContain("Secret123", lines(3))
        ' A second window reads the file back and fills both boxes, so the protected password
        ' round-trips to its plain text.
        Using reopened As New MainForm()
            Dim reconnect As CredentialsPanel = Part(Of CredentialsPanel)(reopened, "nav_connect")
            Assert.Equal("Administrator", reconnect.UserNameTextBox.Text)
            Assert.Equal("Secret123", reconnect.PasswordTextBox.Text)
        End Using
        connect.PasswordTextBox.Text = "wrong"
        Assert.Throws(Of NullReferenceException)(Sub() Raise(form.nav_domaincontrollers1, "SourceList_SelectedIndexChanged"))
    End Sub

    <Fact>
    Public Sub ShowAllDomainsListsControllersAndAnExcludedOneIsSkipped()
        Click(form, "btnShowDomains")
        Dim picker As ItemPickerPanel = form.nav_domaincontrollers1
        Assert.True(picker.Visible)
        ' The domains list holds only example.test, at index 0.
        Assert.Equal("example.test", picker._sourceList.Items(0).Text)
        picker._sourceList.Items(0).Selected = True
        Assert.Equal({"localhost:3891", "localhost:3892"}, (From item As ListViewItem In picker.targetList.Items Select item.Text).ToArray())
        ' Controllers come ticked; unticking one and pressing Refresh records it as excluded.
        Assert.True(picker.targetList.Items(1).Checked)
        picker.targetList.Items(1).Checked = False
        Raise(picker, "RefreshButton_Click")
        Assert.True(picker._excludedItems.ContainsKey("localhost:3892"))
        Assert.Equal("localhost:3892", IO.File.ReadAllLines(SettingsPath)(4))

        ' Ticks 9, 12 and 13 are lastLogon, badPwdCount and lastLogonServer. With localhost:3892
        ' excluded, every value comes from localhost:3891, so Alice shows 1 bad password and 3891
        ' as her last logon server, unlike the merged scan below.
        Scan(form, False, "OU=Sales", 9, 12, 13)
        Assert.Equal(DateTime.FromFileTime(134405928000000000L).ToString, Cell(form, Alice, "Last logon"))
        Assert.Equal("1", Cell(form, Alice, "Bad passwords"))
        Assert.Equal("localhost:3891", Cell(form, Alice, "Last logon on"))
    End Sub

    <Fact>
    Public Sub BrowserChoosesAndRemovesContainersAndSwitchingKindsClearsThem()
        Click(form, "btnShowUsers")
        Dim browser As TreeBrowser = form.OuBrowser
        ' Item 0 is the prompt and item 1 the domain; selecting index 0 would clear the tree and
        ' load nothing.
        Assert.Equal(2, browser.DomainsCombo.Items.Count)
        browser.DomainsCombo.SelectedIndex = 1
        Dim staff As TreeNode = FindNode(browser.OuTreeView.Nodes, "OU=Staff")
        ' The domain from the combo becomes the server part of every node's LDAP path.
        Assert.Equal("LDAP://example.test/OU=Staff,DC=example,DC=test", staff.Tag)
        Assert.NotNull(FindNode(staff.Nodes, "OU=Sales"))
        browser.OuTreeView.SelectedNode = staff
        Raise(browser, "AddButton_Click")
        Assert.Equal("example.test", browser.ChosenTreeView.Nodes(0).Text)
        Dim chosen As TreeNode = browser.ChosenTreeView.Nodes(0).Nodes(0)
        Assert.Equal("OU=Staff", chosen.Text)
        ' Accounts appear in the tree as well, because every child entry is loaded recursively,
        ' and the copy under the chosen tree keeps them.
        Assert.NotNull(FindNode(chosen.Nodes, "CN=Alice Smith"))
        browser.ChosenTreeView.SelectedNode = chosen
        Raise(browser, "RemoveButton_Click")
        ' Removing the copied container leaves the domain's top-level node in place with no
        ' children.
        Assert.Equal(0, browser.ChosenTreeView.Nodes(0).Nodes.Count)

        ' OU=Staff is still selected in the container tree, so this adds it again and the chosen
        ' tree is not empty for the next check.
        Raise(browser, "AddButton_Click")
        Click(form, "btnShowUsers")
        ' Clicking the kind that is already open keeps the chosen containers; switching to the
        ' other kind clears them, in both directions.
        Assert.Equal(1, browser.ChosenTreeView.Nodes.Count)
        Click(form, "btnShowComputers")
        Assert.Equal(0, browser.ChosenTreeView.Nodes.Count)
        browser.DomainsCombo.SelectedIndex = 1
        browser.OuTreeView.SelectedNode = FindNode(browser.OuTreeView.Nodes, "OU=Workstations")
        Raise(browser, "AddButton_Click")
        Click(form, "btnShowComputers")
        Assert.Equal(1, browser.ChosenTreeView.Nodes.Count)
        Click(form, "btnShowUsers")
        Assert.Equal(0, browser.ChosenTreeView.Nodes.Count)
    End Sub

    <Fact>
    Public Sub TickedColumnsBecomeTheGridAndAreSavedAndReloaded()
        ' Ticks 2, 5 and 9 are displayName, mail and lastLogon.
        Scan(form, False, "OU=Sales", 5, 2, 9)
        Dim headers = From column As DataGridViewColumn In Grid(form).Columns Select column.HeaderText
        ' The first, unnamed column holds the tick box that the actions read. User and
        ' Distinguished name are always present, and then one column follows per ticked box, in
        ' checkbox order.
        Assert.Equal({"", "User", "Distinguished name", "Display name", "E-mail", "Last logon"}, headers.ToArray())
        ' One digit per checkbox, 25 in all, with a 1 at indexes 2, 5 and 9.
        Assert.Equal("0010010001" & New String("0"c, 15), IO.File.ReadAllLines(SettingsPath)(0))
        Using reopened As New MainForm()
            Dim boxes As Control.ControlCollection = Part(Of AttributeNavigation)(reopened, "nav_user_properties")._optionsGroup.Controls
            Assert.True(CType(boxes(5), CheckBox).Checked)
            Assert.False(CType(boxes(1), CheckBox).Checked)
        End Using
    End Sub

    <Fact>
    Public Sub ScanMergesTheValuesOfBothControllers()
        ' The ticks are manager, accountDisabled, lastLogon, badPwdCount, lastLogonServer,
        ' logonCount, neverLoggedOn and passwordNeverExpires, read from both controllers.
        Scan(form, False, "OU=Staff", 6, 7, 9, 12, 13, 14, 15, 23)
        Assert.Equal("alice", CStr(Row(form, Alice).Cells(1).Value))
        ' The manager's DN is reduced to the value of its first RDN.
        Assert.Equal("Bob Jones", Cell(form, Alice, "Manager"))
        ' Alice's merged last logon is the larger of the two controllers' FILETIME values, and
        ' "Last logon on" names localhost:3892, which holds it. Compare the 3891-only value at the
        ' top of the controller test.
        Assert.Equal(DateTime.FromFileTime(134413650000000000L).ToString, Cell(form, Alice, "Last logon"))
        Assert.Equal("localhost:3892", Cell(form, Alice, "Last logon on"))
        ' The merged count is 3, against the 1 that localhost:3891 alone gives.
        Assert.Equal("3", Cell(form, Alice, "Bad passwords"))
        Assert.Equal("10", Cell(form, Alice, "Logons"))
        Assert.Equal("No", Cell(form, Alice, "Disabled"))
        Assert.Equal(DateTime.FromFileTime(134396667000000000L).ToString, Cell(form, Bob, "Last logon"))
        Assert.Equal("localhost:3891", Cell(form, Bob, "Last logon on"))
        Assert.Equal("Yes", Cell(form, Bob, "Password never expires"))
        Assert.Equal("Yes", Cell(form, Carol, "Disabled"))
        Assert.Equal("Yes", Cell(form, Carol, "Never logged on"))
        ' An account with no logon gets a single space in its date cell, not an empty string.
        Assert.Equal(" ", Cell(form, Carol, "Last logon"))
        Dim scanning As DirectoryBrowserControl = Part(Of DirectoryBrowserControl)(form, "nav_scanning")
        Assert.False(scanning.CancelButton.Visible)
        ' When the scan ends, CompletedItems has caught up with TotalItems, the progress bar shows
        ' 100 and Cancel is hidden again.
        Assert.Equal(MainForm.TotalItems, MainForm.CompletedItems)
        Assert.Equal(100, scanning.ScanProgress.Value)
    End Sub

    <Fact>
    Public Sub ComputersScanMergesBooleansAndDerivedFields()
        Scan(form, True, "OU=Workstations", 0, 2, 6, 8, 9, 11, 12)
        Dim pc01 As String = "CN=PC01,OU=Workstations,DC=example,DC=test", pc02 As String = "CN=PC02,OU=Workstations,DC=example,DC=test"
        ' For computers the name column is headed Computer instead of User.
        Assert.Equal("Computer", Grid(form).Columns(1).HeaderText)
        ' The computer's name column shows the value with its trailing $.
        Assert.Equal("PC01$", CStr(Row(form, pc01).Cells(1).Value))
        Assert.Equal("Windows 10 Pro", Cell(form, pc01, "Operating system"))
        Assert.Equal(DateTime.FromFileTime(134415324000000000L).ToString, Cell(form, pc01, "Last logon"))
        Assert.Equal("40", Cell(form, pc01, "Logons"))
        ' Boolean attributes are written as the literal True or False.
        Assert.Equal("False", Cell(form, pc01, "Critical system object"))
        Assert.Equal("Yes", Cell(form, pc02, "Disabled"))
        Assert.Equal("Yes", Cell(form, pc02, "Never logged on"))
    End Sub

    <Fact>
    Public Sub ScanOfMoreThanAThousandAccountsFillsTheGrid()
        ' 1100 is above a thousand, so the test checks that the grid is not cut at a thousand
        ' rows.
        AddAccounts(1100)
        Scan(form, False, "OU=Generated", 3)
        ' Only the description box (3) is ticked, so the row count alone is checked.
        Assert.Equal(1100, Grid(form).Rows.Count)
    End Sub

    <Fact>
    Public Sub CancelEndsTheScanAndKeepsWhatItFound()
        AddAccounts(1100)
        Click(form, "btnShowUsers")
        form.OuBrowser.DomainsCombo.SelectedIndex = 1
        ' Node 0 is the domain itself, so the chosen tree gets everything below it, including the
        ' 1100 generated accounts.
        form.OuBrowser.OuTreeView.SelectedNode = form.OuBrowser.OuTreeView.Nodes(0)
        Raise(form.OuBrowser, "AddButton_Click")
        ' The first Start moves from the browser to the filter panel; the second starts the scan.
        Click(form, "btnStart")
        Click(form, "btnStart")
        Dim scanning As DirectoryBrowserControl = Part(Of DirectoryBrowserControl)(form, "nav_scanning")
        ' The user cancels a scan under way: its thread has begun and hidden the grid.
        While scanning.Grid.Visible AndAlso MainForm.ScanInProgress
            Application.DoEvents()
        End While
        Raise(scanning, "CancelButton_Click")
        WaitForScan()
        ' After a cancel the scan thread reference is cleared, Cancel is hidden and the grid is
        ' shown again.
        Assert.Null(MainForm.ScanThread)
        Assert.False(scanning.CancelButton.Visible)
        Assert.True(scanning.Grid.Visible)
    End Sub

    Private Function PathOf(ByVal key As String) As String
        ' Cell 0's Tag carries the row's DirectoryEntry, whose Path binds straight to the account.
        Return CType(Row(form, key).Cells(0).Tag, DirectoryEntry).Path
    End Function

    <Fact>
    Public Sub ActionsDisableEnableDeleteAndMoveTheTickedRows()
        Dim scanning As DirectoryBrowserControl = Part(Of DirectoryBrowserControl)(form, "nav_scanning")
        Scan(form, False, "OU=Sales", 1)
        ' Each action reruns the scan and rebuilds the rows, so the path and the tick are read
        ' again after every WaitForScan.
        Dim alicePath As String = PathOf(Alice)
        Row(form, Alice).Cells(0).Value = True
        Raise(scanning, "DisableMenuItem_Click")
        ' &H200 is the normal-account flag, as set on the generated accounts (512). Disabling adds
        ' the &H2 flag, and enabling removes it again.
        Assert.Equal(&H202, CInt(New DirectoryEntry(alicePath).Properties("userAccountControl").Value))
        WaitForScan()
        alicePath = PathOf(Alice)
        Row(form, Alice).Cells(0).Value = True
        Raise(scanning, "EnableMenuItem_Click")
        Assert.Equal(&H200, CInt(New DirectoryEntry(alicePath).Properties("userAccountControl").Value))
        WaitForScan()

        Dim eve As String = "CN=Eve Black,OU=Sales,OU=Staff,DC=example,DC=test"
        Dim evePath As String = PathOf(eve)
        Row(form, eve).Cells(0).Value = True
        Raise(scanning, "DeleteMenuItem_Click")
        ' Reading a property of a deleted entry throws, which shows the account is gone.
        Assert.ThrowsAny(Of Exception)(Function() New DirectoryEntry(evePath).Properties("cn").Value)
        WaitForScan()

        Dim dave As String = "CN=Dave Brown,OU=Sales,OU=Staff,DC=example,DC=test"
        Dim davePath As String = PathOf(dave)
        Row(form, dave).Cells(0).Value = True
        ' The move asks for a target container in a modal OuPickerForm. This timer's Tick runs on
        ' the UI thread during that modal loop, picks OU=Retired and sets DialogResult, which
        ' closes the dialog.
        Dim answer As New Timer With {.Interval = 50}
        AddHandler answer.Tick, Sub()
                                    Dim picker As OuPickerForm = Application.OpenForms.OfType(Of OuPickerForm)().FirstOrDefault()
                                    If picker Is Nothing Then Exit Sub
                                    ' Stopping the timer at once keeps it from answering a later
                                    ' dialog; it is started again before the second move.
                                    answer.Stop()
                                    picker.OuTreeView.SelectedNode = FindNode(picker.OuTreeView.Nodes, "OU=Retired")
                                    picker.DialogResult = DialogResult.OK
                                End Sub
        answer.Start()
        Raise(scanning, "MoveToMenuItem_Click")
        ' Only the container part of the DN changes when an account is moved.
        Dim moved As String = davePath.Replace("OU=Sales,OU=Staff", "OU=Retired")
        Assert.Equal("Dave Brown", New DirectoryEntry(moved).Properties("cn").Value)
        WaitForScan()

        ' A row whose account is gone meanwhile fails to move: that is reported, the other ticked
        ' row still moves and the scan runs again.
        davePath = PathOf(dave)
        Dim gone As New DirectoryEntry(PathOf(eve))
        ' Eve is deleted behind the grid's back, so her row still holds an entry whose account no
        ' longer exists.
        gone.DeleteTree()
        Row(form, eve).Cells(0).Value = True
        Row(form, dave).Cells(0).Value = True
        answer.Start()
        ' Exactly one error box is shown, for Eve, while Dave's move goes ahead.
        Assert.Equal(1, CloseErrorBoxes(Sub() Raise(scanning, "MoveToMenuItem_Click")))
        Assert.Equal("Dave Brown", New DirectoryEntry(davePath.Replace("OU=Sales,OU=Staff", "OU=Retired")).Properties("cn").Value)
        Assert.True(MainForm.ScanInProgress)
    End Sub

    <Fact>
    Public Sub ExportWritesCsvAndTextAndViewStartsTheViewer()
        Scan(form, False, "OU=Sales", 3)
        ' False gives semicolon-separated records with quoted fields and doubled inner quotes. The
        ' header line names User, Distinguished name and Description, without the tick column.
        Dim csv As String = DirectoryBrowserControl.FormatGrid(Grid(form), False)
        Dim lines() As String = csv.Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
        Assert.Equal("""User"";""Distinguished name"";""Description""", lines(0))
        Assert.Contains("""dave"";""CN=Dave Brown,OU=Sales,OU=Staff,DC=example,DC=test"";""Says """"moving soon""""""", lines)
        ' True gives tab-separated fields with no quoting.
        Assert.Contains("dave" & vbTab & "CN=Dave Brown,OU=Sales,OU=Staff,DC=example,DC=test" & vbTab & "Says ""moving soon""", DirectoryBrowserControl.FormatGrid(Grid(form), True))

        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString())
        IO.Directory.CreateDirectory(folder)
        ' TEMP points to a fresh folder, so the single .csv file that View writes can be found
        ' there.
        Environment.SetEnvironmentVariable("TEMP", folder)
        ' A viewer of the test's own, first on PATH, notes the file that it is started with.
        Dim viewer As String = IO.Path.Combine(folder, UiStrings.ViewerProgram)
        ' The script writes its first argument into a file named after itself plus .viewed.
        IO.File.WriteAllText(viewer, "#!/bin/sh" & vbLf & "echo ""$1"" > ""$0.viewed""" & vbLf)
        Process.Start("chmod", "+x " & viewer).WaitForExit()
        ' Putting the folder first on PATH makes the viewer started by View resolve to this
        ' script.
        Environment.SetEnvironmentVariable("PATH", folder & IO.Path.PathSeparator & Environment.GetEnvironmentVariable("PATH"))
        Raise(Part(Of DirectoryBrowserControl)(form, "nav_scanning"), "ViewMenuItem_Click")
        Dim written As String = IO.Directory.GetFiles(folder, "*.csv")(0)
        ' The written file must hold exactly what FormatGrid gives in CSV form, read back in the
        ' system's default encoding.
        Assert.Equal(csv, IO.File.ReadAllText(written, Text.Encoding.Default))
        ' The viewer runs as a separate process, so its note is polled for up to ten seconds.
        Dim until As Date = Date.Now.AddSeconds(10)
        While Not IO.File.Exists(viewer & ".viewed") AndAlso Date.Now < until
            Threading.Thread.Sleep(20)
        End While
        Assert.Equal(written, IO.File.ReadAllText(viewer & ".viewed").TrimEnd())
    End Sub

    <Fact>
    Public Sub RefreshAndHomeStepBackThroughThePanels()
        ' The window starts on the main panel.
        Assert.True(form.nav_main1.Visible, "the licence check refuses and the program goes on")
        Click(form, "btnShowComputers")
        Click(form, "btnStart")
        ' For computers, the first Start leads from the browser to the computer filter panel.
        Assert.True(form.nav_computer_properties1.Visible)
        Click(form, "btnStart")
        WaitForScan()
        Assert.True(Part(Of DirectoryBrowserControl)(form, "nav_scanning").Visible)
        ' Each Refresh steps back one panel: from the results to the filter panel, then to the
        ' browser, then to the main panel.
        Click(form, "btnRefresh")
        Assert.True(form.nav_computer_properties1.Visible)
        Click(form, "btnRefresh")
        Assert.True(form.OuBrowser.Visible)
        Click(form, "btnRefresh")
        Assert.True(form.nav_main1.Visible)
        Click(form, "btnShowUsers")
        Click(form, "btnStart")
        Assert.True(Part(Of AttributeNavigation)(form, "nav_user_properties").Visible)
        ' Home goes straight back to the main panel from the filter panel.
        Click(form, "btnHome")
        Assert.True(form.nav_main1.Visible)
    End Sub

End Class
