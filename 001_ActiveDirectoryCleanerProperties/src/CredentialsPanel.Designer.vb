Partial Class CredentialsPanel
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer = Nothing

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CredentialsPanel))
        Me.label1 = New System.Windows.Forms.Label
        Me.UserNameTextBox = New System.Windows.Forms.TextBox
        Me.label2 = New System.Windows.Forms.Label
        Me.PasswordTextBox = New System.Windows.Forms.TextBox
        Me.label3 = New System.Windows.Forms.Label
        Me.label4 = New System.Windows.Forms.Label
        Me.MaxResults = New System.Windows.Forms.NumericUpDown
        Me.label5 = New System.Windows.Forms.Label
        Me.label6 = New System.Windows.Forms.Label
        Me.IncludeDisabled = New System.Windows.Forms.CheckBox
        Me.label7 = New System.Windows.Forms.Label
        Me.SecondaryCheckBox = New System.Windows.Forms.CheckBox
        CType(Me.MaxResults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'label1
        '
        Me.label1.AutoSize = True
        Me.label1.Location = New System.Drawing.Point(35, 195)
        Me.label1.Name = UiStrings.CredentialsLabel1Name
        Me.label1.Size = New System.Drawing.Size(55, 13)
        Me.label1.TabIndex = 0
        Me.label1.Text = UiStrings.UserNameLabelText
        '
        'UserNameTextBox
        '
        Me.UserNameTextBox.Location = New System.Drawing.Point(38, 212)
        Me.UserNameTextBox.Name = UiStrings.UserNameTextBoxName
        Me.UserNameTextBox.Size = New System.Drawing.Size(100, 20)
        Me.UserNameTextBox.TabIndex = 1
        AddHandler Me.UserNameTextBox.TextChanged, AddressOf Me.CredentialsChanged
        '
        'label2
        '
        Me.label2.AutoSize = True
        Me.label2.Font = New System.Drawing.Font(UiStrings.CredentialsTitleFontName, 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label2.Location = New System.Drawing.Point(15, 17)
        Me.label2.Name = UiStrings.CredentialsLabel2Name
        Me.label2.Size = New System.Drawing.Size(144, 21)
        Me.label2.TabIndex = 27
        Me.label2.Text = UiStrings.CredentialsTitleText
        '
        'PasswordTextBox
        '
        Me.PasswordTextBox.Location = New System.Drawing.Point(38, 252)
        Me.PasswordTextBox.Name = UiStrings.PasswordTextBoxName
        Me.PasswordTextBox.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.PasswordTextBox.Size = New System.Drawing.Size(100, 20)
        Me.PasswordTextBox.TabIndex = 29
        AddHandler Me.PasswordTextBox.TextChanged, AddressOf Me.CredentialsChanged
        '
        'label3
        '
        Me.label3.AutoSize = True
        Me.label3.Location = New System.Drawing.Point(35, 235)
        Me.label3.Name = UiStrings.CredentialsLabel3Name
        Me.label3.Size = New System.Drawing.Size(53, 13)
        Me.label3.TabIndex = 28
        Me.label3.Text = UiStrings.PasswordLabelText
        '
        'label4
        '
        Me.label4.AutoSize = True
        Me.label4.Font = New System.Drawing.Font(UiStrings.CredentialsHeadingFontName, 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label4.Location = New System.Drawing.Point(16, 173)
        Me.label4.Name = UiStrings.CredentialsLabel4Name
        Me.label4.Size = New System.Drawing.Size(201, 16)
        Me.label4.TabIndex = 30
        Me.label4.Text = UiStrings.OtherCredentialsText
        '
        'MaxResults
        '
        Me.MaxResults.Location = New System.Drawing.Point(38, 117)
        Me.MaxResults.Maximum = New Decimal(New Integer() {400, 0, 0, 0})
        Me.MaxResults.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.MaxResults.Name = UiStrings.MaxResultsName
        Me.MaxResults.Size = New System.Drawing.Size(52, 20)
        Me.MaxResults.TabIndex = 31
        Me.MaxResults.Value = New Decimal(New Integer() {25, 0, 0, 0})
        AddHandler Me.MaxResults.Leave, AddressOf Me.MaxResultsLeave
        '
        'label5
        '
        Me.label5.AutoSize = True
        Me.label5.Location = New System.Drawing.Point(97, 121)
        Me.label5.Name = UiStrings.CredentialsLabel5Name
        Me.label5.Size = New System.Drawing.Size(124, 13)
        Me.label5.TabIndex = 32
        Me.label5.Text = UiStrings.ScanThreadsText
        '
        'label6
        '
        Me.label6.AutoSize = True
        Me.label6.Font = New System.Drawing.Font(UiStrings.CredentialsHeadingFontName, 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label6.Location = New System.Drawing.Point(16, 89)
        Me.label6.Name = UiStrings.CredentialsLabel6Name
        Me.label6.Size = New System.Drawing.Size(64, 16)
        Me.label6.TabIndex = 33
        Me.label6.Text = UiStrings.ScanHeadingText
        '
        'IncludeDisabled
        '
        Me.IncludeDisabled.AutoSize = True
        Me.IncludeDisabled.Location = New System.Drawing.Point(38, 144)
        Me.IncludeDisabled.Name = UiStrings.IncludeDisabledName
        Me.IncludeDisabled.Size = New System.Drawing.Size(100, 17)
        Me.IncludeDisabled.TabIndex = 34
        Me.IncludeDisabled.Text = UiStrings.IncludeDisabledText
        Me.IncludeDisabled.UseVisualStyleBackColor = True
        '
        'label7
        '
        Me.label7.Location = New System.Drawing.Point(38, 38)
        Me.label7.Name = UiStrings.CredentialsLabel7Name
        Me.label7.Size = New System.Drawing.Size(489, 47)
        Me.label7.TabIndex = 35
        Me.label7.Text = UiStrings.le(resources.GetString("label6.Text"))
        '
        'SecondaryCheckBox
        '
        Me.SecondaryCheckBox.AutoSize = True
        Me.SecondaryCheckBox.Location = New System.Drawing.Point(38, 278)
        Me.SecondaryCheckBox.Name = UiStrings.SecondaryCheckBoxName
        Me.SecondaryCheckBox.Size = New System.Drawing.Size(234, 17)
        Me.SecondaryCheckBox.TabIndex = 36
        Me.SecondaryCheckBox.Text = UiStrings.SecondaryCheckBoxText
        Me.SecondaryCheckBox.UseVisualStyleBackColor = True
        '
        'CredentialsPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.SecondaryCheckBox)
        Me.Controls.Add(Me.label7)
        Me.Controls.Add(Me.IncludeDisabled)
        Me.Controls.Add(Me.label6)
        Me.Controls.Add(Me.label5)
        Me.Controls.Add(Me.MaxResults)
        Me.Controls.Add(Me.label4)
        Me.Controls.Add(Me.PasswordTextBox)
        Me.Controls.Add(Me.label3)
        Me.Controls.Add(Me.label2)
        Me.Controls.Add(Me.UserNameTextBox)
        Me.Controls.Add(Me.label1)
        Me.Name = UiStrings.CredentialsPanelName
        Me.Size = New System.Drawing.Size(574, 336)
        CType(Me.MaxResults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private label1 As System.Windows.Forms.Label
    Public UserNameTextBox As System.Windows.Forms.TextBox
    Private label2 As System.Windows.Forms.Label
    Public PasswordTextBox As System.Windows.Forms.TextBox
    Private label3 As System.Windows.Forms.Label
    Private label4 As System.Windows.Forms.Label
    Public MaxResults As System.Windows.Forms.NumericUpDown
    Private label5 As System.Windows.Forms.Label
    Private label6 As System.Windows.Forms.Label
    Public IncludeDisabled As System.Windows.Forms.CheckBox
    Private label7 As System.Windows.Forms.Label
    Public SecondaryCheckBox As System.Windows.Forms.CheckBox

End Class
