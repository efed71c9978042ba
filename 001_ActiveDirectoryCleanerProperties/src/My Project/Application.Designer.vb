Namespace My

    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.Active_Directory_Cleaner.Properties.MainForm
        End Sub

    End Class

End Namespace
