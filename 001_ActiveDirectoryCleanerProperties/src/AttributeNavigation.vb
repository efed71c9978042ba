''' <summary>
''' The users' column panel: one checkbox per user attribute in _optionsGroup, and
''' _saveSettingsCheck to save the choice.
''' </summary>
Public Class AttributeNavigation

    ''' <summary>
    ''' InitializeComponent builds the panel's designer controls, including the checkboxes of
    ''' _optionsGroup, before the panel is used. OptionNames holds 25 entries that are matched to
    ''' those checkboxes by position in _optionsGroup.Controls. The test helper's Scan likewise
    ''' ticks the checkboxes by that same index. Adding, removing or reordering a checkbox therefore
    ''' means changing OptionNames at the same position, or a ticked box reads another attribute's
    ''' name. Each name keeps its leading prefix character, which is either a space or one of $,
    ''' &amp;, !, #.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' One attribute name per checkbox of _optionsGroup, in its Controls order, each with its
    ''' operator prefix.
    ''' </summary>
    Public Shared OptionNames() As String = New String() {
                                                  " userPrincipalName",
                                                  " cn",
                                                  " displayName",
                                                  " description",
                                                  " adminDescription",
                                                  " mail",
                                                  "$manager",
                                                  "&accountDisabled",
                                                  "!pwdLastSet",
                                                  "!lastLogon",
                                                  "#adminCount",
                                                  "$memberOf",
                                                  "#badPwdCount",
                                                  "&lastLogonServer",
                                                  "#logonCount",
                                                  "&neverLoggedOn",
                                                  " employeeID",
                                                  " employeeNumber",
                                                  " st",
                                                  " c",
                                                  " l",
                                                  " wWWHomePage",
                                                  "&lockedOut",
                                                  "&passwordNeverExpires",
                                                  "&passwordExpired"}

End Class
