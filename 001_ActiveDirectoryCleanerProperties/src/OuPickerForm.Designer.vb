Partial Class OuPickerForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.label1 = New System.Windows.Forms.Label
        Me.DescriptionText = New System.Windows.Forms.Label
        Me.label2 = New System.Windows.Forms.Label
        Me.OuTreeView = New System.Windows.Forms.TreeView
        Me.BUTTON_OK = New System.Windows.Forms.Button
        Me.BUTTON_CANCEL = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'label1
        '
        Me.label1.AutoSize = True
        Me.label1.Location = New System.Drawing.Point(12, 9)
        Me.label1.Name = UiStrings.OuPickerLabel1Name
        Me.label1.Size = New System.Drawing.Size(32, 13)
        Me.label1.TabIndex = 0
        Me.label1.Text = UiStrings.OuPickerMoveText
        '
        'DescriptionText
        '
        Me.DescriptionText.Location = New System.Drawing.Point(48, 9)
        Me.DescriptionText.Name = UiStrings.OuPickerDescriptionName
        Me.DescriptionText.Size = New System.Drawing.Size(317, 40)
        Me.DescriptionText.TabIndex = 1
        Me.DescriptionText.Text = UiStrings.OuPickerDescriptionText
        '
        'label2
        '
        Me.label2.AutoSize = True
        Me.label2.Location = New System.Drawing.Point(12, 63)
        Me.label2.Name = UiStrings.OuPickerLabel2Name
        Me.label2.Size = New System.Drawing.Size(52, 13)
        Me.label2.TabIndex = 2
        Me.label2.Text = UiStrings.OuPickerContainerText
        '
        'OuTreeView
        '
        Me.OuTreeView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OuTreeView.HideSelection = False
        Me.OuTreeView.Location = New System.Drawing.Point(15, 79)
        Me.OuTreeView.Name = UiStrings.OuPickerTreeViewName
        Me.OuTreeView.ShowNodeToolTips = True
        Me.OuTreeView.Size = New System.Drawing.Size(350, 289)
        Me.OuTreeView.TabIndex = 16
        '
        'buttonOK
        '
        Me.BUTTON_OK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BUTTON_OK.Location = New System.Drawing.Point(209, 382)
        Me.BUTTON_OK.Name = UiStrings.OuPickerOkButtonName
        Me.BUTTON_OK.Size = New System.Drawing.Size(75, 23)
        Me.BUTTON_OK.TabIndex = 17
        Me.BUTTON_OK.Text = UiStrings.OuPickerOkButtonText
        Me.BUTTON_OK.UseVisualStyleBackColor = True
        '
        'buttonCancel
        '
        Me.BUTTON_CANCEL.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BUTTON_CANCEL.Location = New System.Drawing.Point(290, 382)
        Me.BUTTON_CANCEL.Name = UiStrings.OuPickerCancelButtonName
        Me.BUTTON_CANCEL.Size = New System.Drawing.Size(75, 23)
        Me.BUTTON_CANCEL.TabIndex = 18
        Me.BUTTON_CANCEL.Text = UiStrings.OuPickerCancelButtonText
        Me.BUTTON_CANCEL.UseVisualStyleBackColor = True
        '
        'OuPickerForm
        '
        Me.AcceptButton = Me.BUTTON_OK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BUTTON_CANCEL
        Me.ClientSize = New System.Drawing.Size(377, 415)
        Me.Controls.Add(Me.BUTTON_CANCEL)
        Me.Controls.Add(Me.BUTTON_OK)
        Me.Controls.Add(Me.OuTreeView)
        Me.Controls.Add(Me.label2)
        Me.Controls.Add(Me.DescriptionText)
        Me.Controls.Add(Me.label1)
        Me.Name = UiStrings.OuPickerFormName
        Me.Text = UiStrings.OuPickerFormText
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private label1 As System.Windows.Forms.Label
    Public DescriptionText As System.Windows.Forms.Label
    Private label2 As System.Windows.Forms.Label
    Public OuTreeView As System.Windows.Forms.TreeView
    Private BUTTON_OK As System.Windows.Forms.Button
    Private BUTTON_CANCEL As System.Windows.Forms.Button
End Class
