Partial Class AttributeNavigation
    Inherits System.Windows.Forms.UserControl

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer = Nothing

    Private Sub InitializeComponent()
        Me.lblAction = New System.Windows.Forms.Label
        Me._optionsGroup = New System.Windows.Forms.GroupBox
        Me.chkAttribute0 = New System.Windows.Forms.CheckBox
        Me.chkAttribute1 = New System.Windows.Forms.CheckBox
        Me.chkAttribute2 = New System.Windows.Forms.CheckBox
        Me.chkAttribute3 = New System.Windows.Forms.CheckBox
        Me.chkAttribute4 = New System.Windows.Forms.CheckBox
        Me.chkAttribute5 = New System.Windows.Forms.CheckBox
        Me.chkAttribute6 = New System.Windows.Forms.CheckBox
        Me.chkAttribute7 = New System.Windows.Forms.CheckBox
        Me.chkAttribute8 = New System.Windows.Forms.CheckBox
        Me.chkAttribute9 = New System.Windows.Forms.CheckBox
        Me.chkAttribute10 = New System.Windows.Forms.CheckBox
        Me.chkAttribute11 = New System.Windows.Forms.CheckBox
        Me.chkAttribute12 = New System.Windows.Forms.CheckBox
        Me.chkAttribute13 = New System.Windows.Forms.CheckBox
        Me.chkAttribute14 = New System.Windows.Forms.CheckBox
        Me.chkAttribute15 = New System.Windows.Forms.CheckBox
        Me.chkAttribute16 = New System.Windows.Forms.CheckBox
        Me.chkAttribute17 = New System.Windows.Forms.CheckBox
        Me.chkAttribute18 = New System.Windows.Forms.CheckBox
        Me.chkAttribute19 = New System.Windows.Forms.CheckBox
        Me.chkAttribute20 = New System.Windows.Forms.CheckBox
        Me.chkAttribute21 = New System.Windows.Forms.CheckBox
        Me.chkAttribute22 = New System.Windows.Forms.CheckBox
        Me.chkAttribute23 = New System.Windows.Forms.CheckBox
        Me.chkAttribute24 = New System.Windows.Forms.CheckBox
        Me._saveSettingsCheck = New System.Windows.Forms.CheckBox
        Me._optionsGroup.SuspendLayout()
        Me.SuspendLayout()
        'lblAction
        Me.lblAction.AutoSize = True
        Me.lblAction.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAction.Location = New System.Drawing.Point(15, 17)
        Me.lblAction.Name = "lblAction"
        Me.lblAction.TabIndex = 0
        Me.lblAction.Text = "User columns"
        '_optionsGroup
        Me._optionsGroup.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                        Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._optionsGroup.Controls.Add(Me.chkAttribute0)
        Me._optionsGroup.Controls.Add(Me.chkAttribute1)
        Me._optionsGroup.Controls.Add(Me.chkAttribute2)
        Me._optionsGroup.Controls.Add(Me.chkAttribute3)
        Me._optionsGroup.Controls.Add(Me.chkAttribute4)
        Me._optionsGroup.Controls.Add(Me.chkAttribute5)
        Me._optionsGroup.Controls.Add(Me.chkAttribute6)
        Me._optionsGroup.Controls.Add(Me.chkAttribute7)
        Me._optionsGroup.Controls.Add(Me.chkAttribute8)
        Me._optionsGroup.Controls.Add(Me.chkAttribute9)
        Me._optionsGroup.Controls.Add(Me.chkAttribute10)
        Me._optionsGroup.Controls.Add(Me.chkAttribute11)
        Me._optionsGroup.Controls.Add(Me.chkAttribute12)
        Me._optionsGroup.Controls.Add(Me.chkAttribute13)
        Me._optionsGroup.Controls.Add(Me.chkAttribute14)
        Me._optionsGroup.Controls.Add(Me.chkAttribute15)
        Me._optionsGroup.Controls.Add(Me.chkAttribute16)
        Me._optionsGroup.Controls.Add(Me.chkAttribute17)
        Me._optionsGroup.Controls.Add(Me.chkAttribute18)
        Me._optionsGroup.Controls.Add(Me.chkAttribute19)
        Me._optionsGroup.Controls.Add(Me.chkAttribute20)
        Me._optionsGroup.Controls.Add(Me.chkAttribute21)
        Me._optionsGroup.Controls.Add(Me.chkAttribute22)
        Me._optionsGroup.Controls.Add(Me.chkAttribute23)
        Me._optionsGroup.Controls.Add(Me.chkAttribute24)
        Me._optionsGroup.Location = New System.Drawing.Point(15, 55)
        Me._optionsGroup.Name = "_optionsGroup"
        Me._optionsGroup.Size = New System.Drawing.Size(540, 246)
        Me._optionsGroup.TabIndex = 1
        Me._optionsGroup.TabStop = False
        'chkAttribute0
        Me.chkAttribute0.AutoSize = True
        Me.chkAttribute0.Location = New System.Drawing.Point(19, 22)
        Me.chkAttribute0.Name = "chkAttribute0"
        Me.chkAttribute0.TabIndex = 0
        Me.chkAttribute0.Text = UiStrings.Column3Header
        Me.chkAttribute0.UseVisualStyleBackColor = True
        'chkAttribute1
        Me.chkAttribute1.AutoSize = True
        Me.chkAttribute1.Checked = True
        Me.chkAttribute1.Location = New System.Drawing.Point(19, 45)
        Me.chkAttribute1.Name = "chkAttribute1"
        Me.chkAttribute1.TabIndex = 1
        Me.chkAttribute1.Text = UiStrings.Column4Header
        Me.chkAttribute1.UseVisualStyleBackColor = True
        'chkAttribute2
        Me.chkAttribute2.AutoSize = True
        Me.chkAttribute2.Checked = True
        Me.chkAttribute2.Location = New System.Drawing.Point(19, 68)
        Me.chkAttribute2.Name = "chkAttribute2"
        Me.chkAttribute2.TabIndex = 2
        Me.chkAttribute2.Text = UiStrings.Column5Header
        Me.chkAttribute2.UseVisualStyleBackColor = True
        'chkAttribute3
        Me.chkAttribute3.AutoSize = True
        Me.chkAttribute3.Checked = True
        Me.chkAttribute3.Location = New System.Drawing.Point(19, 91)
        Me.chkAttribute3.Name = "chkAttribute3"
        Me.chkAttribute3.TabIndex = 3
        Me.chkAttribute3.Text = UiStrings.Column6Header
        Me.chkAttribute3.UseVisualStyleBackColor = True
        'chkAttribute4
        Me.chkAttribute4.AutoSize = True
        Me.chkAttribute4.Location = New System.Drawing.Point(19, 114)
        Me.chkAttribute4.Name = "chkAttribute4"
        Me.chkAttribute4.TabIndex = 4
        Me.chkAttribute4.Text = UiStrings.Column7Header
        Me.chkAttribute4.UseVisualStyleBackColor = True
        'chkAttribute5
        Me.chkAttribute5.AutoSize = True
        Me.chkAttribute5.Location = New System.Drawing.Point(19, 137)
        Me.chkAttribute5.Name = "chkAttribute5"
        Me.chkAttribute5.TabIndex = 5
        Me.chkAttribute5.Text = UiStrings.Column8Header
        Me.chkAttribute5.UseVisualStyleBackColor = True
        'chkAttribute6
        Me.chkAttribute6.AutoSize = True
        Me.chkAttribute6.Location = New System.Drawing.Point(19, 160)
        Me.chkAttribute6.Name = "chkAttribute6"
        Me.chkAttribute6.TabIndex = 6
        Me.chkAttribute6.Text = UiStrings.Column9Header
        Me.chkAttribute6.UseVisualStyleBackColor = True
        'chkAttribute7
        Me.chkAttribute7.AutoSize = True
        Me.chkAttribute7.Checked = True
        Me.chkAttribute7.Location = New System.Drawing.Point(19, 183)
        Me.chkAttribute7.Name = "chkAttribute7"
        Me.chkAttribute7.TabIndex = 7
        Me.chkAttribute7.Text = UiStrings.Column10Header
        Me.chkAttribute7.UseVisualStyleBackColor = True
        'chkAttribute8
        Me.chkAttribute8.AutoSize = True
        Me.chkAttribute8.Location = New System.Drawing.Point(19, 206)
        Me.chkAttribute8.Name = "chkAttribute8"
        Me.chkAttribute8.TabIndex = 8
        Me.chkAttribute8.Text = UiStrings.Column11Header
        Me.chkAttribute8.UseVisualStyleBackColor = True
        'chkAttribute9
        Me.chkAttribute9.AutoSize = True
        Me.chkAttribute9.Checked = True
        Me.chkAttribute9.Location = New System.Drawing.Point(194, 22)
        Me.chkAttribute9.Name = "chkAttribute9"
        Me.chkAttribute9.TabIndex = 9
        Me.chkAttribute9.Text = UiStrings.Column12Header
        Me.chkAttribute9.UseVisualStyleBackColor = True
        'chkAttribute10
        Me.chkAttribute10.AutoSize = True
        Me.chkAttribute10.Location = New System.Drawing.Point(194, 45)
        Me.chkAttribute10.Name = "chkAttribute10"
        Me.chkAttribute10.TabIndex = 10
        Me.chkAttribute10.Text = UiStrings.Column13Header
        Me.chkAttribute10.UseVisualStyleBackColor = True
        'chkAttribute11
        Me.chkAttribute11.AutoSize = True
        Me.chkAttribute11.Location = New System.Drawing.Point(194, 68)
        Me.chkAttribute11.Name = "chkAttribute11"
        Me.chkAttribute11.TabIndex = 11
        Me.chkAttribute11.Text = UiStrings.Column14Header
        Me.chkAttribute11.UseVisualStyleBackColor = True
        'chkAttribute12
        Me.chkAttribute12.AutoSize = True
        Me.chkAttribute12.Location = New System.Drawing.Point(194, 91)
        Me.chkAttribute12.Name = "chkAttribute12"
        Me.chkAttribute12.TabIndex = 12
        Me.chkAttribute12.Text = UiStrings.Column15Header
        Me.chkAttribute12.UseVisualStyleBackColor = True
        'chkAttribute13
        Me.chkAttribute13.AutoSize = True
        Me.chkAttribute13.Checked = True
        Me.chkAttribute13.Location = New System.Drawing.Point(194, 114)
        Me.chkAttribute13.Name = "chkAttribute13"
        Me.chkAttribute13.TabIndex = 13
        Me.chkAttribute13.Text = UiStrings.Column16Header
        Me.chkAttribute13.UseVisualStyleBackColor = True
        'chkAttribute14
        Me.chkAttribute14.AutoSize = True
        Me.chkAttribute14.Location = New System.Drawing.Point(194, 137)
        Me.chkAttribute14.Name = "chkAttribute14"
        Me.chkAttribute14.TabIndex = 14
        Me.chkAttribute14.Text = UiStrings.Column17Header
        Me.chkAttribute14.UseVisualStyleBackColor = True
        'chkAttribute15
        Me.chkAttribute15.AutoSize = True
        Me.chkAttribute15.Location = New System.Drawing.Point(194, 160)
        Me.chkAttribute15.Name = "chkAttribute15"
        Me.chkAttribute15.TabIndex = 15
        Me.chkAttribute15.Text = UiStrings.Column18Header
        Me.chkAttribute15.UseVisualStyleBackColor = True
        'chkAttribute16
        Me.chkAttribute16.AutoSize = True
        Me.chkAttribute16.Location = New System.Drawing.Point(194, 183)
        Me.chkAttribute16.Name = "chkAttribute16"
        Me.chkAttribute16.TabIndex = 16
        Me.chkAttribute16.Text = UiStrings.Column19Header
        Me.chkAttribute16.UseVisualStyleBackColor = True
        'chkAttribute17
        Me.chkAttribute17.AutoSize = True
        Me.chkAttribute17.Location = New System.Drawing.Point(194, 206)
        Me.chkAttribute17.Name = "chkAttribute17"
        Me.chkAttribute17.TabIndex = 17
        Me.chkAttribute17.Text = UiStrings.Column20Header
        Me.chkAttribute17.UseVisualStyleBackColor = True
        'chkAttribute18
        Me.chkAttribute18.AutoSize = True
        Me.chkAttribute18.Location = New System.Drawing.Point(369, 22)
        Me.chkAttribute18.Name = "chkAttribute18"
        Me.chkAttribute18.TabIndex = 18
        Me.chkAttribute18.Text = UiStrings.Column21Header
        Me.chkAttribute18.UseVisualStyleBackColor = True
        'chkAttribute19
        Me.chkAttribute19.AutoSize = True
        Me.chkAttribute19.Location = New System.Drawing.Point(369, 45)
        Me.chkAttribute19.Name = "chkAttribute19"
        Me.chkAttribute19.TabIndex = 19
        Me.chkAttribute19.Text = UiStrings.Column22Header
        Me.chkAttribute19.UseVisualStyleBackColor = True
        'chkAttribute20
        Me.chkAttribute20.AutoSize = True
        Me.chkAttribute20.Location = New System.Drawing.Point(369, 68)
        Me.chkAttribute20.Name = "chkAttribute20"
        Me.chkAttribute20.TabIndex = 20
        Me.chkAttribute20.Text = UiStrings.Column23Header
        Me.chkAttribute20.UseVisualStyleBackColor = True
        'chkAttribute21
        Me.chkAttribute21.AutoSize = True
        Me.chkAttribute21.Location = New System.Drawing.Point(369, 91)
        Me.chkAttribute21.Name = "chkAttribute21"
        Me.chkAttribute21.TabIndex = 21
        Me.chkAttribute21.Text = UiStrings.Column24Header
        Me.chkAttribute21.UseVisualStyleBackColor = True
        'chkAttribute22
        Me.chkAttribute22.AutoSize = True
        Me.chkAttribute22.Location = New System.Drawing.Point(369, 114)
        Me.chkAttribute22.Name = "chkAttribute22"
        Me.chkAttribute22.TabIndex = 22
        Me.chkAttribute22.Text = UiStrings.Column25Header
        Me.chkAttribute22.UseVisualStyleBackColor = True
        'chkAttribute23
        Me.chkAttribute23.AutoSize = True
        Me.chkAttribute23.Location = New System.Drawing.Point(369, 137)
        Me.chkAttribute23.Name = "chkAttribute23"
        Me.chkAttribute23.TabIndex = 23
        Me.chkAttribute23.Text = UiStrings.Column26Header
        Me.chkAttribute23.UseVisualStyleBackColor = True
        'chkAttribute24
        Me.chkAttribute24.AutoSize = True
        Me.chkAttribute24.Location = New System.Drawing.Point(369, 160)
        Me.chkAttribute24.Name = "chkAttribute24"
        Me.chkAttribute24.TabIndex = 24
        Me.chkAttribute24.Text = UiStrings.Column27Header
        Me.chkAttribute24.UseVisualStyleBackColor = True
        '_saveSettingsCheck
        Me._saveSettingsCheck.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me._saveSettingsCheck.AutoSize = True
        Me._saveSettingsCheck.Checked = True
        Me._saveSettingsCheck.CheckState = System.Windows.Forms.CheckState.Checked
        Me._saveSettingsCheck.Location = New System.Drawing.Point(34, 307)
        Me._saveSettingsCheck.Name = "_saveSettingsCheck"
        Me._saveSettingsCheck.TabIndex = 2
        Me._saveSettingsCheck.Text = UiStrings.SaveSettingsCheckText
        Me._saveSettingsCheck.UseVisualStyleBackColor = True
        'AttributeNavigation
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me._saveSettingsCheck)
        Me.Controls.Add(Me._optionsGroup)
        Me.Controls.Add(Me.lblAction)
        Me.Name = "AttributeNavigation"
        Me.Size = New System.Drawing.Size(574, 336)
        Me._optionsGroup.ResumeLayout(False)
        Me._optionsGroup.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private lblAction As System.Windows.Forms.Label
    Public _optionsGroup As System.Windows.Forms.GroupBox
    Public _saveSettingsCheck As System.Windows.Forms.CheckBox
    Private chkAttribute0 As System.Windows.Forms.CheckBox
    Private chkAttribute1 As System.Windows.Forms.CheckBox
    Private chkAttribute2 As System.Windows.Forms.CheckBox
    Private chkAttribute3 As System.Windows.Forms.CheckBox
    Private chkAttribute4 As System.Windows.Forms.CheckBox
    Private chkAttribute5 As System.Windows.Forms.CheckBox
    Private chkAttribute6 As System.Windows.Forms.CheckBox
    Private chkAttribute7 As System.Windows.Forms.CheckBox
    Private chkAttribute8 As System.Windows.Forms.CheckBox
    Private chkAttribute9 As System.Windows.Forms.CheckBox
    Private chkAttribute10 As System.Windows.Forms.CheckBox
    Private chkAttribute11 As System.Windows.Forms.CheckBox
    Private chkAttribute12 As System.Windows.Forms.CheckBox
    Private chkAttribute13 As System.Windows.Forms.CheckBox
    Private chkAttribute14 As System.Windows.Forms.CheckBox
    Private chkAttribute15 As System.Windows.Forms.CheckBox
    Private chkAttribute16 As System.Windows.Forms.CheckBox
    Private chkAttribute17 As System.Windows.Forms.CheckBox
    Private chkAttribute18 As System.Windows.Forms.CheckBox
    Private chkAttribute19 As System.Windows.Forms.CheckBox
    Private chkAttribute20 As System.Windows.Forms.CheckBox
    Private chkAttribute21 As System.Windows.Forms.CheckBox
    Private chkAttribute22 As System.Windows.Forms.CheckBox
    Private chkAttribute23 As System.Windows.Forms.CheckBox
    Private chkAttribute24 As System.Windows.Forms.CheckBox

End Class
