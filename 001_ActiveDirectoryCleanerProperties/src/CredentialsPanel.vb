' Copies the typed user name and password to MainForm.UserName and MainForm.Password when
' credentials change, clearing both to Nothing when the user name box is empty.
Partial Public Class CredentialsPanel
    Inherits System.Windows.Forms.UserControl

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub MaxResultsLeave(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub CredentialsChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.UserNameTextBox.Text <> "" Then
            MainForm.UserName = Me.UserNameTextBox.Text
            MainForm.Password = Me.PasswordTextBox.Text
        Else
            MainForm.UserName = Nothing
            MainForm.Password = Nothing
        End If
    End Sub

End Class
