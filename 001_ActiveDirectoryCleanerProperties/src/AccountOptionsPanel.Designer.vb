Partial Class AccountOptionsPanel
    Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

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

    Private Sub InitializeComponent()
        Me.lblAction = New System.Windows.Forms.Label()
        Me._optionsGroup = New System.Windows.Forms.GroupBox()
        Me.chkOption0 = New System.Windows.Forms.CheckBox()
        Me.chkOption1 = New System.Windows.Forms.CheckBox()
        Me.chkOption2 = New System.Windows.Forms.CheckBox()
        Me.chkOption3 = New System.Windows.Forms.CheckBox()
        Me.chkOption4 = New System.Windows.Forms.CheckBox()
        Me.chkOption5 = New System.Windows.Forms.CheckBox()
        Me.chkOption6 = New System.Windows.Forms.CheckBox()
        Me.chkOption7 = New System.Windows.Forms.CheckBox()
        Me.chkOption8 = New System.Windows.Forms.CheckBox()
        Me.chkOption9 = New System.Windows.Forms.CheckBox()
        Me.chkOption11 = New System.Windows.Forms.CheckBox()
        Me.chkOption12 = New System.Windows.Forms.CheckBox()
        Me.chkOption13 = New System.Windows.Forms.CheckBox()
        Me.chkOption10 = New System.Windows.Forms.CheckBox()
        Me._saveSettingsCheck = New System.Windows.Forms.CheckBox()
        Me._optionsGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblAction
        '
        Me.lblAction.AutoSize = True
        Me.lblAction.Font = New System.Drawing.Font(UiStrings.OptionsTitleFontName, 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAction.Location = New System.Drawing.Point(15, 17)
        Me.lblAction.Name = UiStrings.OptionsTitleLabelName
        Me.lblAction.Size = New System.Drawing.Size(188, 21)
        Me.lblAction.TabIndex = 4
        Me.lblAction.Text = UiStrings.OptionsTitleText
        '
        '_optionsGroup
        '
        Me._optionsGroup.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                        Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._optionsGroup.Controls.Add(Me.chkOption0)
        Me._optionsGroup.Controls.Add(Me.chkOption1)
        Me._optionsGroup.Controls.Add(Me.chkOption2)
        Me._optionsGroup.Controls.Add(Me.chkOption3)
        Me._optionsGroup.Controls.Add(Me.chkOption4)
        Me._optionsGroup.Controls.Add(Me.chkOption5)
        Me._optionsGroup.Controls.Add(Me.chkOption6)
        Me._optionsGroup.Controls.Add(Me.chkOption7)
        Me._optionsGroup.Controls.Add(Me.chkOption8)
        Me._optionsGroup.Controls.Add(Me.chkOption9)
        Me._optionsGroup.Controls.Add(Me.chkOption11)
        Me._optionsGroup.Controls.Add(Me.chkOption12)
        Me._optionsGroup.Controls.Add(Me.chkOption13)
        Me._optionsGroup.Location = New System.Drawing.Point(15, 55)
        Me._optionsGroup.Name = UiStrings.OptionsGroupName
        Me._optionsGroup.Size = New System.Drawing.Size(540, 246)
        Me._optionsGroup.TabIndex = 14
        Me._optionsGroup.TabStop = False
        '
        'chkOption0
        '
        Me.chkOption0.AutoSize = True
        Me.chkOption0.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkOption0.Enabled = False
        Me.chkOption0.Location = New System.Drawing.Point(194, 160)
        Me.chkOption0.Name = UiStrings.Option0Name
        Me.chkOption0.Size = New System.Drawing.Size(107, 17)
        Me.chkOption0.TabIndex = 0
        Me.chkOption0.Text = UiStrings.Option0Text
        Me.chkOption0.UseVisualStyleBackColor = True
        Me.chkOption0.Visible = False
        '
        'chkOption1
        '
        Me.chkOption1.AutoSize = True
        Me.chkOption1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkOption1.Location = New System.Drawing.Point(19, 22)
        Me.chkOption1.Name = UiStrings.Option1Name
        Me.chkOption1.Size = New System.Drawing.Size(118, 17)
        Me.chkOption1.TabIndex = 1
        Me.chkOption1.Text = UiStrings.Option1Text
        Me.chkOption1.UseVisualStyleBackColor = True
        '
        'chkOption2
        '
        Me.chkOption2.AutoSize = True
        Me.chkOption2.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkOption2.Location = New System.Drawing.Point(19, 45)
        Me.chkOption2.Name = UiStrings.Option2Name
        Me.chkOption2.Size = New System.Drawing.Size(110, 17)
        Me.chkOption2.TabIndex = 2
        Me.chkOption2.Text = UiStrings.Option2Text
        Me.chkOption2.UseVisualStyleBackColor = True
        '
        'chkOption3
        '
        Me.chkOption3.AutoSize = True
        Me.chkOption3.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkOption3.Location = New System.Drawing.Point(19, 68)
        Me.chkOption3.Name = UiStrings.Option3Name
        Me.chkOption3.Size = New System.Drawing.Size(89, 17)
        Me.chkOption3.TabIndex = 3
        Me.chkOption3.Text = UiStrings.Option3Text
        Me.chkOption3.UseVisualStyleBackColor = True
        '
        'chkOption4
        '
        Me.chkOption4.AutoSize = True
        Me.chkOption4.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkOption4.Location = New System.Drawing.Point(19, 91)
        Me.chkOption4.Name = UiStrings.Option4Name
        Me.chkOption4.Size = New System.Drawing.Size(109, 17)
        Me.chkOption4.TabIndex = 4
        Me.chkOption4.Text = UiStrings.Option4Text
        Me.chkOption4.UseVisualStyleBackColor = True
        '
        'chkOption5
        '
        Me.chkOption5.AutoSize = True
        Me.chkOption5.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkOption5.Location = New System.Drawing.Point(19, 114)
        Me.chkOption5.Name = UiStrings.Option5Name
        Me.chkOption5.Size = New System.Drawing.Size(90, 17)
        Me.chkOption5.TabIndex = 5
        Me.chkOption5.Text = UiStrings.Option5Text
        Me.chkOption5.UseVisualStyleBackColor = True
        '
        'chkOption6
        '
        Me.chkOption6.AutoSize = True
        Me.chkOption6.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkOption6.Location = New System.Drawing.Point(19, 137)
        Me.chkOption6.Name = UiStrings.Option6Name
        Me.chkOption6.Size = New System.Drawing.Size(109, 17)
        Me.chkOption6.TabIndex = 6
        Me.chkOption6.Text = UiStrings.Option6Text
        Me.chkOption6.UseVisualStyleBackColor = True
        '
        'chkOption7
        '
        Me.chkOption7.AutoSize = True
        Me.chkOption7.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkOption7.Location = New System.Drawing.Point(194, 22)
        Me.chkOption7.Name = UiStrings.Option7Name
        Me.chkOption7.Size = New System.Drawing.Size(113, 17)
        Me.chkOption7.TabIndex = 7
        Me.chkOption7.Text = UiStrings.Option7Text
        Me.chkOption7.UseVisualStyleBackColor = True
        '
        'chkOption8
        '
        Me.chkOption8.AutoSize = True
        Me.chkOption8.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkOption8.Location = New System.Drawing.Point(194, 45)
        Me.chkOption8.Name = UiStrings.Option8Name
        Me.chkOption8.Size = New System.Drawing.Size(105, 17)
        Me.chkOption8.TabIndex = 8
        Me.chkOption8.Text = UiStrings.Option8Text
        Me.chkOption8.UseVisualStyleBackColor = True
        '
        'chkOption9
        '
        Me.chkOption9.AutoSize = True
        Me.chkOption9.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkOption9.Location = New System.Drawing.Point(194, 68)
        Me.chkOption9.Name = UiStrings.Option9Name
        Me.chkOption9.Size = New System.Drawing.Size(132, 17)
        Me.chkOption9.TabIndex = 9
        Me.chkOption9.Text = UiStrings.Option9Text
        Me.chkOption9.UseVisualStyleBackColor = True
        '
        'chkOption11
        '
        Me.chkOption11.AutoSize = True
        Me.chkOption11.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkOption11.Location = New System.Drawing.Point(194, 91)
        Me.chkOption11.Name = UiStrings.Option11Name
        Me.chkOption11.Size = New System.Drawing.Size(77, 17)
        Me.chkOption11.TabIndex = 11
        Me.chkOption11.Text = UiStrings.Option11Text
        Me.chkOption11.UseVisualStyleBackColor = True
        AddHandler chkOption11.CheckedChanged, AddressOf Me.chkOption11_CheckedChanged
        '
        'chkOption12
        '
        Me.chkOption12.AutoSize = True
        Me.chkOption12.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkOption12.Location = New System.Drawing.Point(194, 114)
        Me.chkOption12.Name = UiStrings.Option12Name
        Me.chkOption12.Size = New System.Drawing.Size(79, 17)
        Me.chkOption12.TabIndex = 12
        Me.chkOption12.Text = UiStrings.Option12Text
        Me.chkOption12.UseVisualStyleBackColor = True
        '
        'chkOption13
        '
        Me.chkOption13.AutoSize = True
        Me.chkOption13.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkOption13.Location = New System.Drawing.Point(194, 137)
        Me.chkOption13.Name = UiStrings.Option13Name
        Me.chkOption13.Size = New System.Drawing.Size(67, 17)
        Me.chkOption13.TabIndex = 13
        Me.chkOption13.Text = UiStrings.Option13Text
        Me.chkOption13.UseVisualStyleBackColor = True
        '
        'chkOption10
        '
        Me.chkOption10.AutoSize = True
        Me.chkOption10.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkOption10.Location = New System.Drawing.Point(337, 307)
        Me.chkOption10.Name = UiStrings.Option10Name
        Me.chkOption10.Size = New System.Drawing.Size(129, 17)
        Me.chkOption10.TabIndex = 10
        Me.chkOption10.Text = UiStrings.Option10Text
        Me.chkOption10.UseVisualStyleBackColor = True
        Me.chkOption10.Visible = False
        AddHandler chkOption10.CheckedChanged, AddressOf Me.chkOption10_CheckedChanged
        '
        '_saveSettingsCheck
        '
        Me._saveSettingsCheck.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me._saveSettingsCheck.AutoSize = True
        Me._saveSettingsCheck.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me._saveSettingsCheck.Checked = True
        Me._saveSettingsCheck.CheckState = System.Windows.Forms.CheckState.Checked
        Me._saveSettingsCheck.Location = New System.Drawing.Point(34, 307)
        Me._saveSettingsCheck.Name = UiStrings.SaveSettingsCheckName
        Me._saveSettingsCheck.Size = New System.Drawing.Size(161, 17)
        Me._saveSettingsCheck.TabIndex = 16
        Me._saveSettingsCheck.Text = UiStrings.SaveSettingsCheckText
        Me._saveSettingsCheck.UseVisualStyleBackColor = True
        '
        'AccountOptionsPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me._saveSettingsCheck)
        Me.Controls.Add(Me._optionsGroup)
        Me.Controls.Add(Me.lblAction)
        Me.Controls.Add(Me.chkOption10)
        Me.Name = UiStrings.OptionsPanelName
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Size = New System.Drawing.Size(574, 336)
        Me._optionsGroup.ResumeLayout(False)
        Me._optionsGroup.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private lblAction As System.Windows.Forms.Label
    Private chkOption4 As System.Windows.Forms.CheckBox
    Private chkOption12 As System.Windows.Forms.CheckBox
    Private chkOption3 As System.Windows.Forms.CheckBox
    Private chkOption2 As System.Windows.Forms.CheckBox
    Private chkOption1 As System.Windows.Forms.CheckBox
    Private chkOption10 As System.Windows.Forms.CheckBox
    Private chkOption9 As System.Windows.Forms.CheckBox
    Private chkOption8 As System.Windows.Forms.CheckBox
    Private chkOption7 As System.Windows.Forms.CheckBox
    Private chkOption5 As System.Windows.Forms.CheckBox
    Private chkOption11 As System.Windows.Forms.CheckBox
    Private chkOption13 As System.Windows.Forms.CheckBox
    Private chkOption6 As System.Windows.Forms.CheckBox
    Public _optionsGroup As System.Windows.Forms.GroupBox
    Public _saveSettingsCheck As System.Windows.Forms.CheckBox
    Private chkOption0 As System.Windows.Forms.CheckBox

#End Region

End Class
