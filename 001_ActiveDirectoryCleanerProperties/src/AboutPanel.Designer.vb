Partial Class AboutPanel
    Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer = Nothing

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AboutPanel))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font(UiStrings.AboutTitleFontName, 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 20)
        Me.Label1.Name = UiStrings.AboutLabel1Name
        Me.Label1.Size = New System.Drawing.Size(400, 42)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = UiStrings.AboutTitleText
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(23, 56)
        Me.Label2.Name = UiStrings.AboutLabel2Name
        Me.Label2.Size = New System.Drawing.Size(401, 23)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = UiStrings.AboutSubtitleText
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(23, 111)
        Me.Label3.Name = UiStrings.AboutLabel3Name
        Me.Label3.Size = New System.Drawing.Size(444, 135)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = UiStrings.Resolve(resources.GetString("label3.Text"))
        '
        'AboutPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Name = UiStrings.AboutPanelName
        Me.Size = New System.Drawing.Size(574, 336)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private Label1 As System.Windows.Forms.Label
    Private Label2 As System.Windows.Forms.Label
    Private Label3 As System.Windows.Forms.Label
#End Region

End Class
