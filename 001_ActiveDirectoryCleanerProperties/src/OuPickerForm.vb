' Form whose constructor only calls InitializeComponent to set up its controls.
Partial Public Class OuPickerForm

#Region "OuPickerForm"
    Public Sub New()
        InitializeComponent()
    End Sub
#End Region

End Class
