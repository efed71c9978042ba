Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives MainForm the way its own buttons and links do: private parts are reached by name,
''' clicks raise the controls' Click, and scans are waited for. The stand-in domain controllers
''' must run (stubs/directory/start.sh); the settings file sits beside the test runner.
''' </summary>
Friend Module TestHost

    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public

    Public ReadOnly SettingsPath As String = IO.Path.GetDirectoryName(Application.ExecutablePath) & UiStrings.SettingsFileName

    Public Function Part(Of T)(ByVal owner As Object, ByVal name As String) As T
        Dim prop As PropertyInfo = owner.GetType().GetProperty(name, Flags)
        If prop IsNot Nothing Then Return CType(prop.GetValue(owner, Nothing), T)
        Return CType(owner.GetType().GetField(name, Flags).GetValue(owner), T)
    End Function

    ''' <summary>Calls an event handler of the control, as its event would.</summary>
    Public Sub Raise(ByVal owner As Object, ByVal handler As String)
        Try
            owner.GetType().GetMethod(handler, Flags).Invoke(owner, New Object() {Nothing, EventArgs.Empty})
        Catch e As TargetInvocationException
            Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(e.InnerException).Throw()
        End Try
    End Sub

    Public Sub Click(ByVal form As MainForm, ByVal button As String)
        GetType(Control).GetMethod("OnClick", Flags).Invoke(Part(Of Control)(form, button), New Object() {EventArgs.Empty})
        Application.DoEvents()
    End Sub

    ''' <summary>A shown main window, started without a settings file unless keepSettings.</summary>
    Public Function ShowForm(Optional ByVal keepSettings As Boolean = False) As MainForm
        If Not keepSettings Then IO.File.Delete(SettingsPath)
        Dim form As New MainForm()
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    Public Sub WaitForScan()
        Dim until As Date = Date.Now.AddSeconds(60)
        ' The window pumps its messages meanwhile, as a running program does: the scan threads
        ' hand their writes to it.
        While (MainForm.ScanInProgress OrElse MainForm.ScanThread IsNot Nothing) AndAlso Date.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(1)
        End While
        Application.DoEvents()
        Assert.False(MainForm.ScanInProgress, "the scan ends")
    End Sub

    ''' <summary>
    ''' Adds OU=Generated with count user accounts to the first stand-in controller, through
    ''' ldapadd as the directory's administrator.
    ''' </summary>
    Public Sub AddAccounts(ByVal count As Integer)
        Dim ldif As New Text.StringBuilder("dn: OU=Generated,DC=example,DC=test" & vbLf & "objectClass: organizationalUnit" & vbLf & "ou: Generated" & vbLf)
        For index As Integer = 1 To count
            ldif.Append(vbLf & "dn: CN=User" & index & ",OU=Generated,DC=example,DC=test" & vbLf & "objectClass: user" & vbLf & "objectClass: extensibleObject" & vbLf &
                        "cn: User" & index & vbLf & "sn: User" & vbLf & "sAMAccountName: user" & index & vbLf & "userAccountControl: 512" & vbLf & "instanceType: 4" & vbLf &
                        "nTSecurityDescriptor:: AQAEgA==" & vbLf & "objectCategory: CN=Person,CN=Schema,CN=Configuration,DC=example,DC=test" & vbLf)
        Next
        ' Entries that a test before added already are skipped quietly.
        Dim start As New ProcessStartInfo("sh", "-c ""ldapadd -x -c -H ldap://" & Environment.GetEnvironmentVariable("ADSI_SERVER") & " -D CN=admin,DC=example,DC=test -w secret >/dev/null 2>&1""") With
            {.UseShellExecute = False, .RedirectStandardInput = True}
        Using ldapadd As Process = Process.Start(start)
            ldapadd.StandardInput.Write(ldif.ToString())
            ldapadd.StandardInput.Close()
            ldapadd.WaitForExit()
        End Using
    End Sub

    ''' <summary>Runs work while closing each error box that the program shows; returns how many.</summary>
    Public Function CloseErrorBoxes(ByVal work As Action) As Integer
        Dim shown As New HashSet(Of Form)
        Dim answer As New Timer With {.Interval = 50}
        AddHandler answer.Tick, Sub()
                                    For Each box As Form In Application.OpenForms.OfType(Of Form)().Where(Function(f) f.Text = UiStrings.ErrorCaption).ToArray()
                                        shown.Add(box)
                                        box.Close()
                                    Next
                                End Sub
        answer.Start()
        work()
        answer.Stop()
        Return shown.Count
    End Function

    Public Function FindNode(ByVal nodes As TreeNodeCollection, ByVal text As String) As TreeNode
        For Each node As TreeNode In nodes
            If node.Text = text Then Return node
            Dim found As TreeNode = FindNode(node.Nodes, text)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Opens the browser for users or computers, chooses the container, shows the filter panel,
    ''' ticks exactly the given checkboxes of its group and starts the scan.
    ''' </summary>
    Public Sub Scan(ByVal form As MainForm, ByVal computers As Boolean, ByVal container As String, ByVal ParamArray ticked() As Integer)
        Click(form, If(computers, "btnShowComputers", "btnShowUsers"))
        form.OuBrowser.DomainsCombo.SelectedIndex = 1
        form.OuBrowser.OuTreeView.SelectedNode = FindNode(form.OuBrowser.OuTreeView.Nodes, container)
        Raise(form.OuBrowser, "AddButton_Click")
        Click(form, "btnStart")
        Dim group As GroupBox = If(computers, form.nav_computer_properties1._optionsGroup, Part(Of AttributeNavigation)(form, "nav_user_properties")._optionsGroup)
        For index As Integer = 0 To group.Controls.Count - 1
            CType(group.Controls(index), CheckBox).Checked = Array.IndexOf(ticked, index) >= 0
        Next
        Click(form, "btnStart")
        WaitForScan()
    End Sub

    Public Function Grid(ByVal form As MainForm) As DataGridView
        Return Part(Of DirectoryBrowserControl)(form, "nav_scanning").Grid
    End Function

    Public Function Row(ByVal form As MainForm, ByVal key As String) As DataGridViewRow
        For Each candidate As DataGridViewRow In Grid(form).Rows
            If CStr(candidate.Cells(2).Value) = key Then Return candidate
        Next
        Return Nothing
    End Function

    Public Function Cell(ByVal form As MainForm, ByVal key As String, ByVal header As String) As String
        For Each column As DataGridViewColumn In Grid(form).Columns
            If column.HeaderText = header Then Return CStr(Row(form, key).Cells(column.Index).Value)
        Next
        Return Nothing
    End Function

    Public Const Alice As String = "CN=Alice Smith,OU=Sales,OU=Staff,DC=example,DC=test"
    Public Const Bob As String = "CN=Bob Jones,OU=Staff,DC=example,DC=test"
    Public Const Carol As String = "CN=Carol White,OU=Sales,OU=Staff,DC=example,DC=test"

End Module
