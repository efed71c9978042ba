Imports System.DirectoryServices

''' <summary>
''' The rules that the jobs rest on: LDAP path and name handling, value joining and its error
''' texts, derived fields, the settings file's error path, tree copying and export records.
''' </summary>
Public Class RuleTests

    Private Shared Function Account(ByVal dn As String) As DirectoryEntry
        ' Binds by DN directly on localhost:3891.
        Return New DirectoryEntry("LDAP://localhost:3891/" & dn)
    End Function

    <Fact>
    Public Sub PathsSplitIntoServerAndQuery()
        Dim query As String = Nothing
        ' The server part is returned, and the DN comes back through the ByRef query argument.
        Assert.Equal("localhost:3891", MainForm.SplitLdapPath("LDAP://localhost:3891/OU=Sales,DC=example,DC=test", query))
        Assert.Equal("OU=Sales,DC=example,DC=test", query)
        ' A path with no server part returns an empty server and still yields the DN.
        Assert.Equal("", MainForm.SplitLdapPath("LDAP://OU=Sales,DC=example,DC=test", query))
        Assert.Equal("OU=Sales,DC=example,DC=test", query)
    End Sub

    <Fact>
    Public Sub NamesAreClassifiedAndReducedToTheirRdnValue()
        ' The kinds are 1 for OU, 2 for CN, 3 for DC and 0 for anything else. TreeBrowser uses
        ' them as node image indexes.
        Assert.Equal(1, ActiveDirectoryHelper.GetObjectKind("OU=Sales"))
        Assert.Equal(2, ActiveDirectoryHelper.GetObjectKind("CN=Users"))
        Assert.Equal(3, ActiveDirectoryHelper.GetObjectKind("DC=example"))
        Assert.Equal(0, ActiveDirectoryHelper.GetObjectKind("O=x"))
        Assert.Equal("Bob Jones", ActiveDirectoryHelper.ExtractRdnValue("CN=Bob Jones,OU=Staff,DC=example,DC=test"))
        ' A name with no comma comes back whole, prefix included.
        Assert.Equal("OU=Staff", ActiveDirectoryHelper.ExtractRdnValue("OU=Staff"))
    End Sub

    <Fact>
    Public Sub JoinedValuesUseTwoCharacterSeparatorsAndWrongTypesGiveErrorText()
        Dim entry As DirectoryEntry = Account(Alice)
        ' Multiple values are joined with a semicolon and a space.
        Assert.Equal("555-0101; 555-0102", ActiveDirectoryHelper.JoinPropertyValues(entry, "otherTelephone", False))
        ' True reduces each DN value to the value of its first RDN.
        Assert.Equal("Bob Jones", ActiveDirectoryHelper.JoinPropertyValues(entry, "manager", True))
        ' A missing attribute gives an empty string.
        Assert.Equal("", ActiveDirectoryHelper.JoinPropertyValues(entry, "department", False))
        Assert.Equal(DateTime.FromFileTime(134247456000000000L).ToString, ActiveDirectoryHelper.JoinFileTimeValues(entry, "pwdLastSet"))
        ' A value of the wrong type gives a text starting with "Error: " instead of an exception.
        Assert.StartsWith("Error: ", ActiveDirectoryHelper.JoinFileTimeValues(entry, "mail"))
        Assert.StartsWith("Error: ", ActiveDirectoryHelper.JoinBooleanValues(entry, "mail"))
        Assert.Equal("True", ActiveDirectoryHelper.JoinBooleanValues(Account("CN=Administrator,CN=Users,DC=example,DC=test"), "isCriticalSystemObject"))
    End Sub

    <Fact>
    Public Sub DerivedFieldsReadTheirFlagsAndStartWithAnOperator()
        Dim carolEntry As DirectoryEntry = Account(Carol), bobEntry As DirectoryEntry = Account(Bob)
        ' Each result starts with one operator character. A space marks plain text, "!" marks a
        ' date, and lastLogonServer gives "!", the server, "#" and then the date.
        Assert.Equal(" Yes", AccountOptionsPanel.FormatPropertyValue(carolEntry, "accountDisabled", "dc"))
        Assert.Equal(" No", AccountOptionsPanel.FormatPropertyValue(bobEntry, "accountDisabled", "dc"))
        Assert.Equal(" Yes", AccountOptionsPanel.FormatPropertyValue(bobEntry, "passwordNeverExpires", "dc"))
        Assert.Equal(" Yes", AccountOptionsPanel.FormatPropertyValue(carolEntry, "neverLoggedOn", "dc"))
        ' Bob has no lockoutTime, so the result is the prefix alone.
        Assert.Equal(" ", AccountOptionsPanel.FormatPropertyValue(bobEntry, "lockoutTime", "dc"))
        Assert.Equal("!" & DateTime.FromFileTime(134405100000000000L).ToString, AccountOptionsPanel.FormatPropertyValue(carolEntry, "lockoutTime", "dc"))
        Assert.Equal(" Yes", AccountOptionsPanel.FormatPropertyValue(carolEntry, "lockedOut", "dc"))
        Assert.Equal(" Yes", AccountOptionsPanel.FormatPropertyValue(Account(Alice), "hasBadPasswords", "dc"))
        Assert.Equal(" No", AccountOptionsPanel.FormatPropertyValue(bobEntry, "hasBadPasswords", "dc"))
        Assert.Equal("!dc#" & DateTime.FromFileTime(134396667000000000L).ToString, AccountOptionsPanel.FormatPropertyValue(bobEntry, "lastLogonServer", "dc"))
        Assert.Equal(UiStrings.UnknownFieldText, AccountOptionsPanel.FormatPropertyValue(bobEntry, "nothing", "dc"))
        Assert.Contains("127.0.0.1", AccountOptionsPanel.FormatPropertyValue(Account("CN=PC01,OU=Workstations,DC=example,DC=test"), "ipAddress", "dc"))
        Assert.Equal(UiStrings.NoAddressText, AccountOptionsPanel.FormatPropertyValue(Account("CN=PC02,OU=Workstations,DC=example,DC=test"), "ipAddress", "dc"))
        ' The fixed texts also begin with a character below "0", so they fit where a prefixed
        ' value is expected.
        For Each text As String In {UiStrings.EnabledText, UiStrings.DisabledText, UiStrings.NoAddressText, UiStrings.UnknownFieldText, UiStrings.UnknownOperatorText, UiStrings.ScanErrorPrefix}
            Assert.True(text(0) < "0"c, text)
        Next
    End Sub

    <Fact>
    Public Sub AttributeArraysMatchTheirCheckboxGroups()
        Using form As New MainForm()
            Dim users As GroupBox = Part(Of AttributeNavigation)(form, "nav_user_properties")._optionsGroup
            ' Each array holds one entry per checkbox of its group; the scan and the settings line
            ' rely on this.
            Assert.Equal(users.Controls.Count, AttributeNavigation.OptionNames.Length)
            Assert.Equal(form.nav_computer_properties1._optionsGroup.Controls.Count, AccountOptionsPanel.OptionNames.Length)
            For Each name As String In AttributeNavigation.OptionNames.Concat(AccountOptionsPanel.OptionNames)
                Assert.True(name(0) < "0"c, name)
            Next
            ' Index 10 of the computer names is &ipAddress, and its checkbox shows Option11Text.
            Assert.Equal("&ipAddress", AccountOptionsPanel.OptionNames(10))
            Assert.Equal(UiStrings.Option11Text, form.nav_computer_properties1._optionsGroup.Controls(10).Text)
        End Using
    End Sub

    <Fact>
    Public Sub AShortFilterLineStopsReadingTheSettings()
        IO.File.WriteAllLines(SettingsPath, {"10", New String("1"c, 13), "Administrator", "", "localhost:3892"})
        Using form As New MainForm()
            Assert.True(CType(Part(Of AttributeNavigation)(form, "nav_user_properties")._optionsGroup.Controls(0), CheckBox).Checked)
            Assert.Equal("", Part(Of CredentialsPanel)(form, "nav_connect").UserNameTextBox.Text)
            Assert.Empty(form.nav_domaincontrollers1._excludedItems)
        End Using
        ' Deleted here because these tests do not go through ShowForm, which would otherwise clear
        ' it.
        IO.File.Delete(SettingsPath)
    End Sub

    <Fact>
    Public Sub CopiedNodesKeepTagsAndChildrenButNotTicks()
        Dim source As New TreeView(), target As New TreeView()
        Dim tag As New Object()
        Dim parent As TreeNode = source.Nodes.Add("OU=Staff")
        parent.Tag = tag
        parent.Checked = True
        parent.Nodes.Add("OU=Sales").Nodes.Add("CN=Alice")
        MainForm.CopyNodes(source.Nodes, target.Nodes)
        ' The copy keeps the very same Tag object and the whole subtree, but not the ticks.
        Assert.Same(tag, target.Nodes(0).Tag)
        Assert.False(target.Nodes(0).Checked)
        Assert.Equal("CN=Alice", target.Nodes(0).Nodes(0).Nodes(0).Text)
    End Sub

    <Fact>
    Public Sub OnlyTheGivenControlStaysVisible()
        Dim a As New Label(), b As New Label()
        MainForm.ShowOnlyControl(New ArrayList({a, b}), b)
        Assert.False(a.Visible)
        ' A control that is not in the list leaves every listed control hidden.
        MainForm.ShowOnlyControl(New ArrayList({a, b}), New Label())
        Assert.False(b.Visible)
    End Sub

    <Fact>
    Public Sub RecordsQuoteAndSeparateTheirFields()
        ' Nothing becomes an empty, unquoted field, and inner quotes are doubled.
        Assert.Equal("""a"";;""say """"hi""""""", DirectoryBrowserControl.FormatRecord({"a", Nothing, "say ""hi"""}, False))
        ' In tab mode the fields are written as they are, and Nothing becomes empty.
        Assert.Equal("a" & vbTab & vbTab & "b", DirectoryBrowserControl.FormatRecord({"a", Nothing, "b"}, True))
    End Sub

End Class
