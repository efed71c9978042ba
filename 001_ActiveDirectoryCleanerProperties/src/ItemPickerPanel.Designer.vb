Partial Class ItemPickerPanel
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
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me._sourceList = New System.Windows.Forms.ListView()
        Me.targetList = New System.Windows.Forms.ListView()
        Me.SuspendLayout()
        '
        'lblAction
        '
        Me.lblAction.AutoSize = True
        Me.lblAction.Font = New System.Drawing.Font(UiStrings.PickerTitleFontName, 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAction.Location = New System.Drawing.Point(15, 17)
        Me.lblAction.Name = UiStrings.PickerTitleLabelName
        Me.lblAction.Size = New System.Drawing.Size(186, 21)
        Me.lblAction.TabIndex = 2
        Me.lblAction.Text = UiStrings.PickerTitleText
        '
        'btnRefresh
        '
        Me.btnRefresh.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRefresh.Location = New System.Drawing.Point(462, 333)
        Me.btnRefresh.Name = UiStrings.PickerRefreshButtonName
        Me.btnRefresh.Size = New System.Drawing.Size(75, 23)
        Me.btnRefresh.TabIndex = 3
        Me.btnRefresh.Text = UiStrings.PickerRefreshButtonText
        Me.btnRefresh.UseVisualStyleBackColor = True
        AddHandler btnRefresh.Click, AddressOf Me.RefreshButton_Click
        '
        '_sourceList
        '
        Me._sourceList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                        Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me._sourceList.GridLines = True
        Me._sourceList.Location = New System.Drawing.Point(19, 90)
        Me._sourceList.Name = UiStrings.PickerSourceListName
        Me._sourceList.ShowItemToolTips = True
        Me._sourceList.Size = New System.Drawing.Size(260, 237)
        Me._sourceList.TabIndex = 24
        Me._sourceList.UseCompatibleStateImageBehavior = False
        Me._sourceList.View = System.Windows.Forms.View.List
        AddHandler _sourceList.SelectedIndexChanged, AddressOf Me.SourceList_SelectedIndexChanged
        '
        'targetList
        '
        Me.targetList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                        Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.targetList.CheckBoxes = True
        Me.targetList.GridLines = True
        Me.targetList.Location = New System.Drawing.Point(285, 90)
        Me.targetList.Name = UiStrings.PickerTargetListName
        Me.targetList.ShowItemToolTips = True
        Me.targetList.Size = New System.Drawing.Size(254, 237)
        Me.targetList.TabIndex = 25
        Me.targetList.UseCompatibleStateImageBehavior = False
        Me.targetList.View = System.Windows.Forms.View.List
        '
        'ItemPickerPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.targetList)
        Me.Controls.Add(Me._sourceList)
        Me.Controls.Add(Me.btnRefresh)
        Me.Controls.Add(Me.lblAction)
        Me.Name = UiStrings.PickerPanelName
        Me.Size = New System.Drawing.Size(559, 374)

        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private lblAction As System.Windows.Forms.Label
    Private btnRefresh As System.Windows.Forms.Button
    Public _sourceList As System.Windows.Forms.ListView
    Public targetList As System.Windows.Forms.ListView
#End Region

End Class
