' Runs the main window of an Active Directory tool by showing one navigator and one panel at a
' time, while button handlers move the user from a domain and OU browser to an option panel and
' then to a scan. Checkbox options, a user name, a DPAPI-protected password and excluded domain
' controller names are kept in a line-based settings file. A scan runs on ScanThread. The nodes
' below each chosen tree node become one LDAP path per domain controller that is not excluded, and
' each path is read on its own container thread, with a cap on how many run at once. At the end
' the results, keyed by distinguished name, are merged into the grid on the window's thread, while
' shared counters and ScanInProgress carry progress and scan state between the threads.
Imports System.DirectoryServices, System.Threading


Public Class MainForm


    ''' <summary>
    ''' Progress counters: TotalItems is the number of LDAP paths in a scan (at least 1), and
    ''' CompletedItems is incremented only on the window's thread as container threads finish.
    ''' </summary>
    Public Shared CompletedItems, TotalItems As Integer


#Region "Methods"

    ''' <summary>
    ''' Shows ctl and hides every other control in the list; a ctl that is not in the list leaves
    ''' all of them hidden.
    ''' </summary>
    Public Shared Sub ShowOnlyControl(ByVal array As ArrayList, ByVal ctl As Control)
        Dim item As Control
        For Each item In array
            item.Visible = item Is ctl

        Next
    End Sub

    ''' <summary>
    ''' Navigators are switched before panels; every caller in this class passes one member of each
    ''' list.
    ''' </summary>
    Public Sub ActivatePanels(ByVal pnl As Control, ByVal nav As Control)
        ShowOnlyControl(_navigators, nav)
        ShowOnlyControl(_panels, pnl)
    End Sub


#End Region

#Region "Variables"

    Friend Shared _ScanType As String = String.Empty
    Private _panels As New ArrayList
    Private _navigators As New ArrayList
    ''' <summary>
    ''' GetDirectoryName returns the folder without a trailing separator and SettingsFileName is
    ''' joined by plain concatenation, so it must carry its own leading separator for the file to
    ''' land inside the program folder.
    ''' </summary>
    Private _settingsPath As String = IO.Path.GetDirectoryName _
        (Application.ExecutablePath) _
        & UiStrings.SettingsFileName
    Private _scanLock As New Object
    ''' <summary>
    ''' RunScan checks ScanThread and ScanInProgress before starting a scan; UserName and Password
    ''' are passed as credentials to the domain-controller lookups in EnqueueContainers.
    ''' </summary>
    Public Shared ScanThread As Thread = Nothing, ScanInProgress As Boolean = False,
    UserName As String = Nothing, Password As String = Nothing
    Private Shared _sharedLock As New Object


#End Region


#Region "Constructors"

    ''' <summary>
    ''' Both lists must be filled before ActivatePanels runs, and LoadSettings comes last because it
    ''' writes into checkboxes on option panels created by InitializeComponent.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        'create a new listarray with the previously defined panels
        _navigators.Add(nav_main1)
        _navigators.Add(nav_domaincontrollers1)
        _navigators.Add(nav_computer_properties1)
        _navigators.Add(OuBrowser)
        _navigators.Add(nav_user_properties)
        _navigators.Add(nav_scanning)
        _navigators.Add(nav_connect)

        'create a new listarray with the previously defined panels
        _panels.Add(pnl_main)
        _panels.Add(pnl_users)
        _panels.Add(pnl_backup)

        'show and hide the proper panels and navigators

        ActivatePanels(pnl_main, nav_main1)

        Dim sourceView As ListView, targetView As ListView, browserTree As TreeView
        sourceView = nav_domaincontrollers1._sourceList
        targetView = nav_domaincontrollers1.targetList
        browserTree = OuBrowser.OuTreeView
        ' One image list serves the browser trees and both domain-controller lists, so an image
        ' index such as the 0 used in ShowDomains_Click means the same icon everywhere.
        OuBrowser.ChosenTreeView.ImageList = Icons
        browserTree.ImageList = Icons
        targetView.SmallImageList = Icons
        sourceView.SmallImageList = Icons

        ' Scan threads hand their writes to the grid, the progress bar and the cancel button to the
        ' window's thread (Invoke) and only read the option checkboxes themselves. This turns off
        ' the check on those reads.
        CheckForIllegalCrossThreadCalls = False

        nav_scanning.Host = Me
        nav_domaincontrollers1.Store = Me

        nav_scanning.Grid.RowCount = 50
        LoadSettings()
    End Sub


#End Region

#Region "Events"


    'show users

    Private Sub ShowUsers_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles btnShowUsers.Click

        ' The prompt is added first, so index 0 of the domain combo is always the prompt and the
        ' domains from GetDomains follow it.
        ActivatePanels(pnl_users, OuBrowser)
        btnStart.TextCtrl = UiStrings.StartButtonText
        Cursor.Current = Cursors.WaitCursor
        OuBrowser.TitleLabel.Text = UiStrings.UsersBrowserTitle
        OuBrowser.DomainsCombo.Items.Clear()
        OuBrowser.DomainsCombo.Items.Add(UiStrings.DomainPrompt)
        OuBrowser.OuTreeView.Nodes.Clear()
        ' The chosen containers are kept when users are browsed again after a user browse and
        ' cleared otherwise, so switching from computers to users starts with an empty selection.
        If Not OuBrowser.AccountKind = UiStrings.UserKind Then
            OuBrowser.ChosenTreeView.Nodes.Clear()
        End If
        ' AccountKind records which account kind the browser was opened for. Refresh and Start read it later
        ' to choose between the computer panel and the user panel.
        OuBrowser.AccountKind = UiStrings.UserKind
        Dim domain As String

        For Each domain In ActiveDirectoryHelper.GetDomains()
            OuBrowser.DomainsCombo.Items.Add(domain)
        Next
        Cursor.Current = Cursors.Default

    End Sub

    'show computers

    Private Sub ShowComputers_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles btnShowComputers.Click

        ActivatePanels(pnl_users, OuBrowser)
        btnStart.TextCtrl = UiStrings.StartButtonText
        Cursor.Current = Cursors.WaitCursor

        OuBrowser.TitleLabel.Text = UiStrings.ComputersBrowserTitle
        OuBrowser.DomainsCombo.Items.Clear()
        OuBrowser.DomainsCombo.Items.Add(UiStrings.DomainPrompt)
        OuBrowser.OuTreeView.Nodes.Clear()
        ' For computers the selection is cleared only when the previous kind was users; any other
        ' earlier kind keeps it.
        If OuBrowser.AccountKind = UiStrings.UserKind Then
            OuBrowser.ChosenTreeView.Nodes.Clear()
        End If
        OuBrowser.AccountKind = UiStrings.ComputerKind
        ' A Nothing result from GetDomains leaves only the prompt in the combo.
        Dim domains As ArrayList = ActiveDirectoryHelper.GetDomains(), domain As String
        If domains IsNot Nothing Then
            For Each domain In domains
                OuBrowser.DomainsCombo.Items.Add(domain)
            Next
        End If
        Cursor.Current = Cursors.Default

    End Sub

    'reload active pane

    Private Sub Refresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles btnRefresh.Click

        ' Acts as a back step chosen by whichever navigator is visible: browser to main, option
        ' panel to browser, and scanning back to the option panel of the kind recorded in
        ' AccountKind.
        If OuBrowser.Visible Then
            ActivatePanels(pnl_main, nav_main1)
        ElseIf nav_user_properties.Visible OrElse nav_computer_properties1.Visible Then
            ActivatePanels(pnl_users, OuBrowser)
            btnRefresh.TextCtrl = UiStrings.BackButtonText
        ElseIf nav_scanning.Visible Then
            If OuBrowser.AccountKind = UiStrings.ComputerKind Then
                ActivatePanels(pnl_users, nav_computer_properties1)
            Else
                ActivatePanels(pnl_users, nav_user_properties)
            End If
            btnStart.TextCtrl = UiStrings.StartButtonText
        End If

    End Sub

    'start scan

    Private Sub Start_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles btnStart.Click

        ' Moves one step forward from the visible navigator; the option panels are tested before
        ' the browser and the scanning view, and only the option panels start a scan.
        With Me

            If nav_user_properties.Visible Then
                ' Settings are written before the scan starts, so the saved checkbox flags match
                ' the options the scan reads.
                If nav_user_properties._saveSettingsCheck.Checked Then SaveSettings()
                _ScanType = UiStrings.UserKind
                ActivatePanels(pnl_users, nav_scanning)
                btnStart.TextCtrl = UiStrings.HomeButtonText
                RunScan(UiStrings.UserKind)
            ElseIf nav_computer_properties1.Visible Then
                If nav_computer_properties1._saveSettingsCheck.Checked Then SaveSettings()
                _ScanType = UiStrings.ComputerKind
                ActivatePanels(pnl_users, nav_scanning)
                btnStart.TextCtrl = UiStrings.HomeButtonText
                RunScan(UiStrings.ComputerKind)

            ElseIf OuBrowser.Visible Then
                ' Reloading here resets the option checkboxes to the saved file each time the user
                ' moves from the browser to an option panel.
                LoadSettings()
                If OuBrowser.AccountKind = UiStrings.ComputerKind Then
                    ActivatePanels(pnl_users, nav_computer_properties1)
                Else
                    ActivatePanels(pnl_users, nav_user_properties)
                End If
                btnRefresh.TextCtrl = UiStrings.BackButtonText
            ElseIf nav_scanning.Visible Then
                ActivatePanels(pnl_main, nav_main1)
            End If

        End With

    End Sub


    'show domaincontrollers

    Private Sub ShowDomains_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles btnShowDomains.Click

        ' Lists every domain as a source item with icon 0; ListView.Clear also removes any columns
        ' of the source list.
        ActivatePanels(pnl_main, nav_domaincontrollers1)
        Cursor.Current = Cursors.WaitCursor
        nav_domaincontrollers1._sourceList.Clear()
        Dim domain As String
        For Each domain In ActiveDirectoryHelper.GetDomains()
            nav_domaincontrollers1._sourceList.Items.Add(domain).ImageIndex = 0
        Next
        Cursor.Current = Cursors.Default

    End Sub

    'back

    Private Sub Home_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles btnHome.Click

        ActivatePanels(pnl_main, nav_main1)

    End Sub
    'show aboutus

    Private Sub ShowAbout(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            ' Any failure to open the about address ends in a message box instead of an exception.
            Process.Start(UiStrings.AboutPageAddress)

        Catch
            MessageBox.Show(UiStrings.AboutPageErrorMessage)

        End Try
    End Sub

    'show connect form 

    Private Sub Connect_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles btnConnect.Click

        ActivatePanels(pnl_main, nav_connect)
    End Sub

    'back

    Private Sub Back_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles btnBack.Click


    End Sub

    'forward

    Private Sub Next_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles btnNext.Click


    End Sub

#End Region


#Region "Procodures"

#Region "Saving Settings"

    ''' <summary>
    ''' Writes one line of 1/0 flags per option group in the order of its Controls collection, then
    ''' the user name, the protected password, and one excluded controller name per line.
    ''' LoadSettings reads by line position, so this order must stay. Every control in either group
    ''' is cast to CheckBox, so a control of any other type there throws.
    ''' </summary>
    Public Sub SaveSettings()

        Dim builder As New System.Text.StringBuilder
        'save Userfilter
        Dim chk As CheckBox, key As String
        For Each chk In nav_user_properties._optionsGroup.Controls
            builder.Append(If(chk.Checked, "1"c, "0"c))
        Next
        builder.Append(UiStrings.SettingsLineEnd)

        'save Computerfilter
        For Each chk In nav_computer_properties1._optionsGroup.Controls
            builder.Append(If(chk.Checked, "1"c, "0"c))
        Next
        builder.Append(UiStrings.SettingsLineEnd)

        builder.Append(nav_connect.UserNameTextBox.Text & UiStrings.SettingsLineEnd)

        ' The password is protected for the current Windows user and Base64-encoded, so only that
        ' user account can turn it back into text.
        builder.Append(ProtectSetting(nav_connect.PasswordTextBox.Text) & UiStrings.SettingsLineEnd)

        For Each key In nav_domaincontrollers1._excludedItems.Keys
            builder.Append(key & UiStrings.SettingsLineEnd)
        Next
        IO.File.WriteAllText(_settingsPath, builder.ToString)

    End Sub

    Public Sub LoadSettings()
        Try
            Dim lines() As String = IO.File.ReadAllLines(_settingsPath), index As Integer = 0
            'format of the file: 
            '0: userfilter (0 = false/no chk, 1=true/chked)
            '1: computerfilter 
            For Each line As String In lines
                Dim value As String = line
                Select Case index
                    Case 0
                        'userfilter
                        For Each chk As CheckBox In nav_user_properties._optionsGroup.Controls
                            ' Example: with three checkboxes and the line "101", the first and
                            ' third become checked; each pass drops the used character, so
                            ' value(0) is always the next flag.
                            chk.Checked = value(0) <> "0"c
                            value = value.Remove(0, 1)
                        Next
                    Case 1
                        'ComputerFilter
                        For Each chk As CheckBox In nav_computer_properties1._optionsGroup.Controls
                            chk.Checked = value(0) <> "0"c
                            value = value.Remove(0, 1)
                        Next
                    Case 2
                        nav_connect.UserNameTextBox.Text = value
                    Case 3
                        nav_connect.PasswordTextBox.Text = UnprotectSetting(value)
                    Case Else
                        nav_domaincontrollers1._excludedItems.Add(value, Nothing)
                End Select
                index += 1
            Next
        Catch
            'nothing
        End Try

    End Sub

    ''' <summary>
    ''' An empty or Nothing password is stored as it is, which keeps the password line empty.
    ''' </summary>
    Private Shared Function ProtectSetting(ByVal value As String) As String
        If String.IsNullOrEmpty(value) Then Return value
        Dim data As Byte() = System.Security.Cryptography.ProtectedData.Protect( _
            System.Text.Encoding.UTF8.GetBytes(value), Nothing, _
            System.Security.Cryptography.DataProtectionScope.CurrentUser)
        Return Convert.ToBase64String(data)
    End Function

    ''' <summary>
    ''' Text that is not valid Base64, or that cannot be unprotected for this user, is returned
    ''' unchanged instead of throwing.
    ''' </summary>
    Private Shared Function UnprotectSetting(ByVal value As String) As String
        If String.IsNullOrEmpty(value) Then Return value
        Try
            Dim data As Byte() = System.Security.Cryptography.ProtectedData.Unprotect( _
                Convert.FromBase64String(value), Nothing, _
                System.Security.Cryptography.DataProtectionScope.CurrentUser)
            Return System.Text.Encoding.UTF8.GetString(data)
        Catch
            Return value
        End Try
    End Function

#End Region

#Region "Copy Treeview"

    ''' <summary>
    ''' Deep-copies a node tree depth-first; only Name, ImageIndex, Text, Tag and ToolTipText carry
    ''' over, and Tag refers to the same object in both trees.
    ''' </summary>
    Public Shared Sub CopyNodes(ByVal From As TreeNodeCollection, _
        ByVal [To] As TreeNodeCollection)
        Dim source As TreeNode, copy As TreeNode
        For Each source In From
            copy = New TreeNode
            copy.Name = source.Name
            copy.ImageIndex = source.ImageIndex
            copy.Text = source.Text
            copy.Tag = source.Tag
            copy.ToolTipText = source.ToolTipText
            [To].Add(copy)
            CopyNodes(source.Nodes, copy.Nodes)
        Next
    End Sub

#End Region

#Region "startscan"

    ''' <summary>
    ''' Packs the worker's input into one Queue in a fixed order: the form, the concurrency cap, the
    ''' finished event, the target class, then the LDAP paths. ScanWorker dequeues the first four by
    ''' position, so the order must match.
    ''' </summary>
    Public Sub RunScan(ByVal target As String)
        'start scan

        If ScanInProgress Then
            Exit Sub
        End If
        ' The flag is set before any control changes, so a second click during setup returns at
        ' once; ScanWorker clears it at the end.
        ScanInProgress = True


        nav_scanning.ScanProgress.Value = 0
        nav_scanning.CancelButton.Show()

        SyncLock _scanLock
            If ScanThread IsNot Nothing Then
                Exit Sub
            End If
            ScanThread = New Thread(AddressOf ScanWorker)
            Dim args As New Queue
            Dim finished As New ManualResetEvent(False)
            args.Enqueue(Me)
            ' The MaxResults value becomes the worker's cap on container threads running at the
            ' same time.
            args.Enqueue(Convert.ToInt32(nav_connect.MaxResults.Value))
            args.Enqueue(finished)
            args.Enqueue(target)

            ' Only the nodes below each top-level chosen node become paths; the Tag of the
            ' top-level node itself is not read.
            For Each node As TreeNode In OuBrowser.ChosenTreeView.Nodes
                EnqueueContainers(args, node)
            Next

            Try
                ScanThread.Start(args)
            Catch
            End Try
        End SyncLock
    End Sub

    ''' <summary>
    ''' For each child node, this splits its Tag into server and query and looks up that server's
    ''' domain controllers once per call. It queues one path per controller that is not excluded,
    ''' then recurses into the child's own children.
    ''' </summary>
    Private Sub EnqueueContainers(ByVal queue As Queue, ByVal parent As TreeNode)
        Try
            ' The cache lives for a single call, so siblings share a lookup while each recursion
            ' level asks again.
            Dim servers As New Hashtable(1024, 0.5F)
            For Each node As TreeNode In parent.Nodes
                Dim query As String
                Dim server As String = SplitLdapPath(CStr(node.Tag), query)
                If Not servers.ContainsKey(server) Then
                    Dim names As New ArrayList
                    For Each name As String In ActiveDirectoryHelper.GetDomainControllerNames(server, UserName, Password)
                        If Not nav_domaincontrollers1._excludedItems.ContainsKey(name) _
                            Then names.Add(name)
                    Next
                    servers.Add(server, names)
                End If
                For Each name As String In CType(servers(server), ArrayList)
                    Dim path As String = UiStrings.LdapPrefix & name & "/" & query
                    ' Queue.Contains is a linear scan that keeps the same controller path from
                    ' being queued twice. Example: query "OU=Sales,DC=example" with controllers
                    ' dc1 and dc2 yields two paths, one per controller.
                    If Not queue.Contains(path) Then queue.Enqueue(path)
                Next
                EnqueueContainers(queue, node)
            Next
        Catch
            ' Any failure, including a controller lookup, abandons the remaining children at this
            ' level after the message box, and paths queued so far stay.
            MessageBox.Show(UiStrings.ControllersErrorMessage, UiStrings.ErrorCaption, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    Public Shared Function SplitLdapPath(ByVal ldap As String, _
    ByRef query As String) As String
        Dim server As String = ""
        Dim slashIndex As Integer = ldap.IndexOf("/"c, 7), _
            equalsIndex As Integer = ldap.IndexOf("="c, 7)
        If slashIndex < 0 OrElse slashIndex >= equalsIndex Then
            query = ldap.Substring(7)
        Else
            server = ldap.Substring(7, slashIndex - 7)
            query = ldap.Substring(equalsIndex - 2)
        End If
        Return server
    End Function

    ''' <summary>
    ''' Runs on ScanThread. It sets up the grid columns on the window's thread, then starts one
    ''' ScanContainer thread per queued path while keeping the running count under the cap. After
    ''' all threads finish, it merges every result into grid rows on the window's thread. The
    ''' results table maps a distinguished name to a list whose item 0 is the first DirectoryEntry
    ''' found, with one value list per container scan that found that object after it.
    ''' </summary>
    Private Shared Sub ScanWorker(ByVal state As Object)
        Dim queue As Queue = CType(state, Queue)
        Dim threadDone As New ManualResetEvent(False), finishedEvent As ManualResetEvent = Nothing
        ' Container threads remove themselves from running while this thread adds and aborts them.
        Dim running As Hashtable = Hashtable.Synchronized(New Hashtable(1024, 0.5F))
        Dim idleThread As Thread = Nothing, form As MainForm = Nothing, target As String = ""

        Dim results As New Hashtable(1024, 0.5F), grid As DataGridView = Nothing, options As GroupBox = Nothing
        Dim columnNames As String()
        Dim worker As Thread, runningThread As Thread, key As String


        Try

            form = CType(queue.Dequeue(), MainForm)
            Dim maxThreads As Integer = CInt(queue.Dequeue())
            finishedEvent = CType(queue.Dequeue(), ManualResetEvent)
            target = CType(queue.Dequeue(), String)

            ' Whatever touches the window runs on the window's thread.
            form.Invoke(New MethodInvoker(Sub() GetScanTargets(form, target, grid, options, columnNames)))

            ' The floor of 1 keeps the progress division in ScanContainer from dividing by zero
            ' when no path was queued.
            TotalItems = queue.Count : If TotalItems = 0 Then TotalItems = 1
            CompletedItems = 0

            With form.nav_scanning

                form.Invoke(New MethodInvoker(Sub()
                .Grid.Hide()
                Try
                    ' Columns 0 to 2 hold the flag cell, the account name and the distinguished
                    ' name. Each checked option adds one column after them in checkbox order, so
                    ' column col + 3 matches position col in every value list.
                    grid.ColumnCount = 3
                    grid.Rows.Clear()
                    Dim ctl As Control
                    For Each ctl In options.Controls
                        If CType(ctl, CheckBox).Checked Then
                            Dim columnIndex As Integer = grid.ColumnCount
                            grid.ColumnCount = columnIndex + 1
                            grid.Columns(columnIndex).HeaderText = _
                                CType(ctl, CheckBox).Text

                        End If
                    Next
                Finally
                End Try
                End Sub))

                While queue.Count > 0
                    Dim path As String = CStr(queue.Dequeue())

                    'thread starten
                    worker = New Thread(AddressOf ScanContainer)
                    ' The thread is added before it starts because it removes itself when it
                    ' finishes; a thread that finished before being added would leave a stale
                    ' entry, and the final wait would never end.
                    running.Add(worker, path)
                    worker.Start(New Object() {running, threadDone, worker, path, _
                    form, target, results})

                    'warten bis thread fertig, bedingung: ein thread fertig
                    While running.Count >= maxThreads
                        threadDone.WaitOne()
                        threadDone.Reset()
                    End While
                End While
                ' Drains the remaining threads before rows are built, so every container's values
                ' are in results.
                While running.Count > 0
                    threadDone.WaitOne()
                    threadDone.Reset()
                End While

            End With


        Catch
        Finally
            'Abort all threads
            For Each runningThread In CType(running.Clone(), Hashtable).Keys
                runningThread.Abort()
            Next
            Try
                idleThread.Abort()
            Catch
            End Try

            form.Invoke(New MethodInvoker(Sub()
            For Each key In results.Keys


                Dim row As DataGridViewRow = _
                    grid.Rows(grid.Rows.Add())
                ' Index 0 is the DirectoryEntry, index 1 the value list from the first scan that
                ' found this object, and index 2 onward the lists from other controllers.
                Dim entryData As ArrayList = CType(results(key), ArrayList)
                Dim entry As DirectoryEntry = _
                    CType(entryData(0), DirectoryEntry)
                row.Cells(0).Tag = entry
                row.Cells(0).Value = UiStrings.TrueText
                row.Cells(0).Value = UiStrings.FalseText
                row.Cells(1).Value = entry.Properties(UiStrings.AccountNameProperty)(0).ToString
                row.Cells(2).Value = key
                Try
                    Dim col As Integer = 0
                    While col < CType(entryData(1), ArrayList).Count
                        Dim value As String = _
                            CStr(CType(entryData(1), ArrayList)(col))
                        ' Each stored value starts with its operator character, which is split off
                        ' here.
                        Dim op As Char = value.Chars(0)
                        value = value.Remove(0, 1)
                        ' Values marked # or ! are merged across every controller's list; any
                        ' other value is replaced only while it is empty, and it takes the first
                        ' non-empty value found.
                        If op = "#"c OrElse op = "!"c OrElse String.IsNullOrEmpty(value) Then
                            Dim k As Integer = 2
                            While k < entryData.Count
                                Dim other As String = _
                                    CStr(CType(entryData(k), ArrayList)(col))
                                other = other.Remove(0, 1)
                                'Aufzaehler bzw. operation  
                                Select Case op
                                    Case "#"c
                                        ' Example: "#5" from one controller and "#12" from another
                                        ' give max(5, 12) = "12". A non-numeric value throws, and
                                        ' the Catch below leaves the rest of this row's columns
                                        ' empty.
                                        value = Math.Max(Integer.Parse(value), Integer.Parse(other)).ToString
                                    Case "!"c
                                        ' For ! values, the text after the first # is parsed as a
                                        ' date and the later date wins; a blank or empty current
                                        ' date is simply replaced.
                                        Dim current As String = value, idx As Integer
                                        idx = current.IndexOf("#"c)
                                        If Not idx < 0 Then current = current.Remove(0, idx + 1)
                                        Dim candidate As String = other
                                        idx = candidate.IndexOf("#"c)
                                        If Not idx < 0 Then candidate = candidate.Remove(0, idx + 1)
                                        If current <> " " _
                                        AndAlso current <> "" Then
                                            If candidate <> " " _
                                            AndAlso candidate <> "" Then
                                                Dim candidateDate As DateTime = DateTime.Parse(candidate), _
                                                    currentDate As DateTime = DateTime.Parse(current)
                                                If currentDate < candidateDate Then
                                                    value = other
                                                End If
                                            End If
                                        Else
                                            value = other
                                        End If
                                    Case Else
                                        value = other
                                End Select
                                Select Case op
                                    Case "#"c, "!"c
                                    Case Else
                                        ' Stops at the first non-empty replacement, while # and !
                                        ' keep reading every list.
                                        If Not String.IsNullOrEmpty(value) Then Exit While
                                End Select
                                k += 1
                            End While
                        End If
                        Dim display As String = value, hashIndex As Integer
                        hashIndex = display.IndexOf("#"c)
                        ' Only the text before the first # is shown, so a ! value displays the
                        ' part before its date.
                        If Not hashIndex < 0 Then display = display.Substring(0, hashIndex)
                        row.Cells(col + 3).Value = display
                        col += 1
                    End While
                Catch
                End Try


            Next
            ' Cleared on the window's thread so RunScan can create a new worker; ScanInProgress is
            ' cleared only after Invoke returns, once the grid is visible again.
            ScanThread = Nothing

            finishedEvent.Set()
            form.nav_scanning.CancelButton.Hide()
            form.nav_scanning.Grid.Show()
            form.BringToFront()
            End Sub))
            ScanInProgress = False
        End Try
    End Sub

    ''' <summary>
    ''' Runs on one container thread. It binds the LDAP path, and for each child whose schema class
    ''' equals target, adds or extends that child's results entry with one value per checked option.
    ''' It then reports progress and signals the scan worker.
    ''' </summary>
    Private Shared Sub ScanContainer(ByVal state As Object)
        Dim args() As Object = CType(state, Object())
        Dim running As Hashtable = CType(args(0), Hashtable)
        Dim threadDone As ManualResetEvent = CType(args(1), ManualResetEvent)
        Dim self As Thread = CType(args(2), Thread)
        Dim path As String = CType(args(3), String)
        Dim form As MainForm = CType(args(4), MainForm)
        Dim target As String = CType(args(5), String)
        Dim results As Hashtable = CType(args(6), Hashtable)
        ' The server part is passed to FormatPropertyValue for & options.
        Dim query As String, server As String = SplitLdapPath(path, query)
        Dim container As DirectoryEntry = Nothing
        Try
            container = New DirectoryEntry(path)
            Dim entries As New ArrayList
            Dim grid As DataGridView, options As GroupBox, attributeNames As String()

            ' The grid's header is set on the window's thread.
            form.Invoke(New MethodInvoker(Sub() GetScanTargets(form, target, grid, options, attributeNames)))

            'Open children
            For Each child As DirectoryEntry In container.Children
                If child.SchemaClassName = target Then
                    ' The lock covers both the find-or-add and the append, so when two controllers
                    ' return the same object, both of their value lists go into one entry.
                    SyncLock results
                        Dim key As String = ActiveDirectoryHelper.JoinPropertyValues(child, UiStrings.DistinguishedNameProperty, False)
                        If Not results.ContainsKey(key) Then
                            Dim newEntry As New ArrayList
                            newEntry.Add(child)
                            results.Add(key, newEntry)
                        End If
                        Dim entryData As ArrayList = CType(results(key), ArrayList), _
                            values As New ArrayList, index As Integer = 0
                        ' index advances for every control, checked or not, so
                        ' attributeNames(index) is the name that belongs to this checkbox's
                        ' position.
                        For Each ctl As Control In options.Controls
                            If CType(ctl, CheckBox).Checked Then

                                Dim attribute As String = attributeNames(index), op As Char = " "c
                                ' A name whose first character is "0" or has a higher character
                                ' code is read plainly; a lower first character such as #, $, !, &
                                ' or % is an operator and is removed.
                                If attribute = "" OrElse attribute.Chars(0) >= "0"c Then

                                Else
                                    op = attribute.Chars(0)
                                    attribute = attribute.Remove(0, 1)
                                End If
                                Try
                                    ' Plain and # values are joined property values, while $, !
                                    ' and % call the other join helpers; the result carries its
                                    ' operator so ScanWorker can merge it.
                                    Select Case op
                                        Case " "c, "#"c
                                            attribute = CStr(op) & ActiveDirectoryHelper.JoinPropertyValues(child, attribute, False)
                                        Case "$"c
                                            attribute = CStr(op) & ActiveDirectoryHelper.JoinPropertyValues(child, attribute, True)
                                        Case "!"c
                                            attribute = CStr(op) & ActiveDirectoryHelper.JoinFileTimeValues(child, attribute)
                                        Case "&"c
                                            attribute = AccountOptionsPanel.FormatPropertyValue(child, attribute, server)
                                        Case "%"c
                                            attribute = CStr(op) & ActiveDirectoryHelper.JoinBooleanValues(child, attribute)
                                        Case Else
                                            attribute = UiStrings.UnknownOperatorText
                                    End Select
                                Catch ex As System.Exception
                                    ' A failing attribute records the error text in its place, so
                                    ' the value list still holds one entry per checked option.
                                    attribute = UiStrings.ScanErrorPrefix & ex.Message
                                End Try
                                values.Add(attribute)
                            End If
                            index += 1
                        Next
                        entryData.Add(values)
                    End SyncLock
                Else
                    ' Children that don't match are disposed at once, while a matching one may be
                    ' kept in results as the grid's Tag.
                    child.Dispose()
                End If
            Next
        Catch
        Finally
            If container IsNot Nothing Then container.Dispose()
            ' Keeps CompletedItems from passing TotalItems. With 4 paths, the bar shows 25, 50,
            ' 75 and 100 as each one finishes.
            ' The bar is set on the window's thread, where nothing waits for it.
            form.BeginInvoke(New MethodInvoker(Sub()
                If Not CompletedItems >= TotalItems Then
                    form.nav_scanning.ScanProgress.Value = 100 * (CompletedItems + 1) \ TotalItems
                    CompletedItems += 1
                End If
            End Sub))

            ' Removal comes before Set, so the worker sees the lower count when it wakes.
            running.Remove(self)

            threadDone.Set()
        End Try
    End Sub

    ''' <summary>
    ''' Must run on the window's thread because it writes the grid header. The name table chosen
    ''' here lines up by position with the checkboxes of the chosen option group.
    ''' </summary>
    Private Shared Sub GetScanTargets(ByVal form As MainForm, ByVal target As String, _
    ByRef grid As DataGridView, ByRef options As GroupBox, _
    ByRef names As String())
        If target = UiStrings.ComputerKind Then
            grid = form.nav_scanning.Grid
            options = form.nav_computer_properties1._optionsGroup
            names = AccountOptionsPanel.OptionNames
            grid.Columns(1).HeaderText = UiStrings.ComputerColumnHeader

        Else
            grid = form.nav_scanning.Grid
            options = form.nav_user_properties._optionsGroup
            names = AttributeNavigation.OptionNames
            grid.Columns(1).HeaderText = UiStrings.UserColumnHeader
        End If
    End Sub

#End Region

#End Region

    ''' <summary>
    ''' Shown fires once, when the window is first displayed, after the constructor has loaded the
    ''' settings.
    ''' </summary>
    Private Sub MainForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        LicenseControl.Reg.RegStart(UiStrings.ᢘ, 1)
    End Sub

End Class
