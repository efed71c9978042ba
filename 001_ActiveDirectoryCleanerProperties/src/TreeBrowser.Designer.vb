Partial Class TreeBrowser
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
        Me.TitleLabel = New System.Windows.Forms.Label
        Me.DomainsCombo = New System.Windows.Forms.ComboBox
        Me.OuTreeView = New System.Windows.Forms.TreeView
        Me.ChosenTreeView = New System.Windows.Forms.TreeView
        Me.AddButton = New System.Windows.Forms.Button
        Me.RemoveButton = New System.Windows.Forms.Button
        Me.SuspendLayout()
        'title
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.Location = New System.Drawing.Point(15, 17)
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.TabIndex = 0
        'domains
        Me.DomainsCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DomainsCombo.Location = New System.Drawing.Point(19, 52)
        Me.DomainsCombo.Name = "DomainsCombo"
        Me.DomainsCombo.Size = New System.Drawing.Size(260, 21)
        Me.DomainsCombo.TabIndex = 1
        AddHandler Me.DomainsCombo.SelectedIndexChanged, AddressOf Me.Domains_SelectedIndexChanged
        'OuTreeView
        Me.OuTreeView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.OuTreeView.HideSelection = False
        Me.OuTreeView.Location = New System.Drawing.Point(19, 80)
        Me.OuTreeView.Name = "OuTreeView"
        Me.OuTreeView.Size = New System.Drawing.Size(260, 250)
        Me.OuTreeView.TabIndex = 2
        'AddButton
        Me.AddButton.Location = New System.Drawing.Point(285, 150)
        Me.AddButton.Name = "AddButton"
        Me.AddButton.Size = New System.Drawing.Size(30, 23)
        Me.AddButton.TabIndex = 3
        Me.AddButton.Text = ">"
        Me.AddButton.UseVisualStyleBackColor = True
        AddHandler Me.AddButton.Click, AddressOf Me.AddButton_Click
        'RemoveButton
        Me.RemoveButton.Location = New System.Drawing.Point(285, 180)
        Me.RemoveButton.Name = "RemoveButton"
        Me.RemoveButton.Size = New System.Drawing.Size(30, 23)
        Me.RemoveButton.TabIndex = 4
        Me.RemoveButton.Text = "<"
        Me.RemoveButton.UseVisualStyleBackColor = True
        AddHandler Me.RemoveButton.Click, AddressOf Me.RemoveButton_Click
        'chosen containers
        Me.ChosenTreeView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChosenTreeView.HideSelection = False
        Me.ChosenTreeView.Location = New System.Drawing.Point(321, 80)
        Me.ChosenTreeView.Name = "ChosenTreeView"
        Me.ChosenTreeView.Size = New System.Drawing.Size(240, 250)
        Me.ChosenTreeView.TabIndex = 5
        'TreeBrowser
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.ChosenTreeView)
        Me.Controls.Add(Me.RemoveButton)
        Me.Controls.Add(Me.AddButton)
        Me.Controls.Add(Me.OuTreeView)
        Me.Controls.Add(Me.DomainsCombo)
        Me.Controls.Add(Me.TitleLabel)
        Me.Name = "TreeBrowser"
        Me.Size = New System.Drawing.Size(574, 336)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Public TitleLabel As System.Windows.Forms.Label
    Public DomainsCombo As System.Windows.Forms.ComboBox
    Public OuTreeView As System.Windows.Forms.TreeView
    Public ChosenTreeView As System.Windows.Forms.TreeView
    Private AddButton As System.Windows.Forms.Button
    Private RemoveButton As System.Windows.Forms.Button

End Class
