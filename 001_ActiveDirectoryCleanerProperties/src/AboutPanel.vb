''' <summary>
''' Static panel whose text all comes from UiStrings and the resource file.
''' </summary>
Public Class AboutPanel

    Sub New()
        MyBase.New()

        '此调用是 Windows Form 设计器所必需的。
        InitializeComponent()

    End Sub

End Class
