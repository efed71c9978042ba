' Reads and formats account properties of a directory entry for display, and switches the
' account's disabled flag on or off. FormatPropertyValue picks a property by field name and
' decodes it. Most fields are bits of the account control integer; the others use the logon count,
' the bad-password counts or a DNS lookup of the host name. Boolean results become text through
' BoolToText. SetAccountEnabled writes the same 0x2 bit that the disabled field reads, and commits
' it at once. The constructor and check-box handlers set up and guard the option check boxes.
Imports System.DirectoryServices

Public Class AccountOptionsPanel

    ''' <summary>
    ''' Enabling ANDs the value with &amp;H7FFFFFFD, which clears the 0x2 bit; disabling ORs the bit
    ''' in. For example, 0x202 becomes 0x200 when enabled and stays 0x202 when disabled.
    ''' </summary>
    Public Shared Sub SetAccountEnabled(ByVal child As DirectoryEntry, ByVal enable As Boolean)
        If (enable) Then
            child.Properties(UiStrings.AccountControlProperty).Value = CType(child.Properties(UiStrings.AccountControlProperty).Value, Integer) And &H7FFFFFFD
        Else
            child.Properties(UiStrings.AccountControlProperty).Value = CType(child.Properties(UiStrings.AccountControlProperty).Value, Integer) Or &H2
        End If
        ' Writes the cached property change back to the directory; without this call the new flag
        ' is not saved.
        child.CommitChanges()
    End Sub
    Public Shared Function BoolToText(ByVal b As Boolean) As String
        Return If(b, UiStrings.EnabledText, UiStrings.DisabledText)
    End Function

    Public Shared Function FormatPropertyValue(ByVal child As DirectoryEntry, ByVal field As String, ByVal server As String) As String

        Dim flag As Boolean = False
        Dim intValue As Integer = 0
        Dim item As Object

        Select Case field
            Case UiStrings.LastLogonServerField
                Return "!" & server & "#" & ActiveDirectoryHelper.JoinFileTimeValues(child, UiStrings.LastLogonProperty)
            Case UiStrings.AccountDisabledField

                ' A missing or unconvertible value is ignored, so intValue stays 0 and the bit
                ' reads as not set.
                Try
                    intValue = CType(child.Properties(UiStrings.AccountControlProperty).Value, Integer)
                Catch
                End Try
                ' Each bit case tests one mask. For example, a value of 0x12 makes both disabled
                ' (0x2) and locked (0x10) true.
                Return BoolToText((intValue And &H2) <> 0)

            Case UiStrings.LockedOutField
                Try
                    intValue = CType(child.Properties(UiStrings.AccountControlProperty).Value, Integer)
                Catch
                End Try
                Return BoolToText((intValue And &H10) <> 0)

            Case UiStrings.LockoutTimeField
                Try
                    intValue = CType(child.Properties(UiStrings.AccountControlProperty).Value, Integer)
                Catch
                End Try
                Dim lockedBit As Integer = intValue And &H10

                ' The lockout time is shown only when the 0x10 bit is set; otherwise a single
                ' space is returned.
                If lockedBit <> 0 Then
                    Return "!" & ActiveDirectoryHelper.JoinFileTimeValues(child, UiStrings.LockoutTimeProperty)
                Else
                    Return " "
                End If

            Case UiStrings.PasswordNeverExpiresField
                Try
                    intValue = CType(child.Properties(UiStrings.AccountControlProperty).Value, Integer)
                Catch
                End Try
                Return BoolToText((intValue And &H10000) <> 0)
            Case UiStrings.PasswordExpiredField
                Try
                    intValue = CType(child.Properties(UiStrings.AccountControlProperty).Value, Integer)
                Catch
                End Try
                Return BoolToText((intValue And &H800000) <> 0)

            Case UiStrings.NeverLoggedOnField
                Try
                    ' If the read fails, flag stays False, so the account is reported as having
                    ' logged on.
                    flag = (CType(child.Properties(UiStrings.LogonCountProperty).Value, Long) = 0L)
                Catch
                End Try
                Return BoolToText(flag)
            Case UiStrings.HasBadPasswordsField
                flag = False

                Try
                    ' Yes as soon as one value is above 0.
                    For Each item In child.Properties(UiStrings.BadPasswordCountProperty)
                        ' Or accumulates across all values. If one value fails to convert, the
                        ' loop stops and the result so far is kept.
                        flag = flag Or (CInt(item) > 0)
                    Next
                Catch
                End Try
                Return (BoolToText(flag))

            Case UiStrings.IpAddressField
                Dim output As String = ""

                Try
                    ' Only the first host value is resolved. A missing value or a failed lookup
                    ' leaves output empty.
                    Dim addresses() As System.Net.IPAddress = System.Net.Dns.GetHostEntry(child.Properties(UiStrings.HostNameProperty)(0).ToString).AddressList

                    Dim address As System.Net.IPAddress

                    For Each address In addresses
                        output = output & address.ToString & UiStrings.AddressSeparator
                    Next

                Catch

                End Try

                If output = "" Then
                    Return UiStrings.NoAddressText
                Else
                    ' Cuts the last two characters off the joined address list and puts a space in
                    ' front.
                    Return " " & output.Substring(0, output.Length - 2)
                End If

        End Select
        ' Reached only for field names that match no case; every matched case returns earlier.
        Return UiStrings.UnknownFieldText
    End Function

    Sub New()
        MyBase.New()

        '此调用是 Windows Form 设计器所必需的。
        InitializeComponent()
        ' Set after InitializeComponent, so it overrides whatever state the designer gave this
        ' box.
        chkOption0.Checked = False

    End Sub

    Private Sub chkOption10_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    Private Sub chkOption11_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        If chkOption11.Checked Then
            ' No is the default button. Answering No unchecks the box, which raises this handler
            ' again, but the prompt is skipped because Checked is then False.
            If MessageBox.Show(UiStrings.ConfirmOptionMessage, Application.ProductName.ToString(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                chkOption11.Checked = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Thirteen labels, at indexes 0 to 12.
    ''' </summary>
    Public Shared OptionNames() As String = New String() {UiStrings.OptionListItem0, _
                                                  UiStrings.OptionListItem1, _
                                                  UiStrings.OptionListItem2, _
                                                  UiStrings.OptionListItem3, _
                                                  UiStrings.OptionListItem4, _
                                                  UiStrings.OptionListItem5, _
                                                  UiStrings.OptionListItem6, _
                                                  UiStrings.OptionListItem7, _
                                                  UiStrings.OptionListItem8, _
                                                  UiStrings.OptionListItem9, _
                                                  UiStrings.OptionListItem10, _
                                                  UiStrings.OptionListItem11, _
                                                  UiStrings.OptionListItem12}

End Class
