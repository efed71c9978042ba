Partial Class DirectoryBrowserControl
    Inherits System.Windows.Forms.UserControl

    Private ViewMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private ExportMenu As System.Windows.Forms.ContextMenuStrip
    Private SaveMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private SaveTextMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private MoveToMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private FixLink As System.Windows.Forms.Label
    Private CountSplitter1 As System.Windows.Forms.Label
    Private ExportLink As System.Windows.Forms.Label
    Private CountSplitter2 As System.Windows.Forms.Label
    Private DeleteMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private CountSplitter3 As System.Windows.Forms.Label
    Private RefreshLink As System.Windows.Forms.Label
    Private MembersCount As System.Windows.Forms.Label
    Private ActionsLink As System.Windows.Forms.Label
    Private ActionsMenu As System.Windows.Forms.ContextMenuStrip
    Private DisableMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private EnableMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Public Grid As System.Windows.Forms.DataGridView
    Private MessageLabel As System.Windows.Forms.Label
    Private FileExport As System.Windows.Forms.SaveFileDialog
    Private TextExport As System.Windows.Forms.SaveFileDialog
    Public ScanProgress As System.Windows.Forms.ProgressBar
    Public CancelButton As System.Windows.Forms.Button
    Private Check As System.Windows.Forms.DataGridViewCheckBoxColumn
    Private SAMAccountName As System.Windows.Forms.DataGridViewTextBoxColumn
    Private objectClass As System.Windows.Forms.DataGridViewTextBoxColumn
    Private distinguishedName As System.Windows.Forms.DataGridViewTextBoxColumn
    Private CN As System.Windows.Forms.DataGridViewTextBoxColumn
    Private displayName As System.Windows.Forms.DataGridViewTextBoxColumn
    Private description As System.Windows.Forms.DataGridViewTextBoxColumn
    Private AdminDescription As System.Windows.Forms.DataGridViewTextBoxColumn
    Private mail As System.Windows.Forms.DataGridViewTextBoxColumn
    Private manager As System.Windows.Forms.DataGridViewTextBoxColumn
    Private userAccountControl As System.Windows.Forms.DataGridViewTextBoxColumn
    Private pwdLastSet As System.Windows.Forms.DataGridViewTextBoxColumn
    Private lastLogon As System.Windows.Forms.DataGridViewTextBoxColumn
    Private adminCount As System.Windows.Forms.DataGridViewTextBoxColumn
    Private distinguishedNameColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Private canonicalName As System.Windows.Forms.DataGridViewTextBoxColumn
    Private DistinguishedNameValueColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Private ObjectGUID As System.Windows.Forms.DataGridViewTextBoxColumn
    Private cnValueColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Private employeeID As System.Windows.Forms.DataGridViewTextBoxColumn
    Private EmployeeNumber As System.Windows.Forms.DataGridViewTextBoxColumn
    Private st As System.Windows.Forms.DataGridViewTextBoxColumn
    Private c As System.Windows.Forms.DataGridViewTextBoxColumn
    Private l As System.Windows.Forms.DataGridViewTextBoxColumn
    Private wWWHomePage As System.Windows.Forms.DataGridViewTextBoxColumn
    Private Column25 As System.Windows.Forms.DataGridViewTextBoxColumn
    Private Column26 As System.Windows.Forms.DataGridViewTextBoxColumn
    Private Column27 As System.Windows.Forms.DataGridViewTextBoxColumn

    Private components As System.ComponentModel.IContainer = Nothing

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso (components IsNot Nothing) Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.ViewMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExportMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SaveMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveTextMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MoveToMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FixLink = New System.Windows.Forms.Label
        Me.CountSplitter1 = New System.Windows.Forms.Label
        Me.ExportLink = New System.Windows.Forms.Label
        Me.CountSplitter2 = New System.Windows.Forms.Label
        Me.DeleteMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CountSplitter3 = New System.Windows.Forms.Label
        Me.RefreshLink = New System.Windows.Forms.Label
        Me.Grid = New System.Windows.Forms.DataGridView
        Me.Check = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.SAMAccountName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.objectClass = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.distinguishedName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CN = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.displayName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.description = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.AdminDescription = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.mail = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.manager = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.userAccountControl = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.pwdLastSet = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.lastLogon = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.adminCount = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.distinguishedNameColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.canonicalName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DistinguishedNameValueColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ObjectGUID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.cnValueColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.employeeID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.EmployeeNumber = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.st = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.c = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.l = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.wWWHomePage = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column25 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column26 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column27 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.MembersCount = New System.Windows.Forms.Label
        Me.ActionsLink = New System.Windows.Forms.Label
        Me.ActionsMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DisableMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EnableMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.MessageLabel = New System.Windows.Forms.Label
        Me.FileExport = New System.Windows.Forms.SaveFileDialog
        Me.TextExport = New System.Windows.Forms.SaveFileDialog
        Me.ScanProgress = New System.Windows.Forms.ProgressBar
        Me.CancelButton = New System.Windows.Forms.Button
        Me.ExportMenu.SuspendLayout()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ActionsMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'ViewMenuItem
        '
        Me.ViewMenuItem.Name = UiStrings.ViewMenuItemName
        Me.ViewMenuItem.Size = New System.Drawing.Size(125, 22)
        Me.ViewMenuItem.Text = UiStrings.ViewMenuItemText
        AddHandler Me.ViewMenuItem.Click, AddressOf Me.ViewMenuItem_Click
        '
        'ExportMenu
        '
        Me.ExportMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ViewMenuItem, Me.SaveMenuItem, Me.SaveTextMenuItem})
        Me.ExportMenu.Name = UiStrings.ExportMenuName
        Me.ExportMenu.ShowImageMargin = False
        Me.ExportMenu.Size = New System.Drawing.Size(126, 70)
        AddHandler Me.ExportMenu.Opening, AddressOf Me.ExportMenu_Opening
        '
        'SaveMenuItem
        '
        Me.SaveMenuItem.Name = UiStrings.SaveMenuItemName
        Me.SaveMenuItem.Size = New System.Drawing.Size(125, 22)
        Me.SaveMenuItem.Text = UiStrings.SaveMenuItemText
        AddHandler Me.SaveMenuItem.Click, AddressOf Me.SaveMenuItem_Click
        '
        'SaveTextMenuItem
        '
        Me.SaveTextMenuItem.Name = UiStrings.SaveTextMenuItemName
        Me.SaveTextMenuItem.Size = New System.Drawing.Size(125, 22)
        Me.SaveTextMenuItem.Text = UiStrings.SaveTextMenuItemText
        AddHandler Me.SaveTextMenuItem.Click, AddressOf Me.SaveTextMenuItem_Click
        '
        'MoveToMenuItem
        '
        Me.MoveToMenuItem.Name = UiStrings.MoveToMenuItemName
        Me.MoveToMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.MoveToMenuItem.Text = UiStrings.MoveToMenuItemText
        AddHandler Me.MoveToMenuItem.Click, AddressOf Me.MoveToMenuItem_Click
        '
        'FixLink
        '
        Me.FixLink.AutoSize = True
        Me.FixLink.Cursor = System.Windows.Forms.Cursors.Hand
        Me.FixLink.Location = New System.Drawing.Point(193, 47)
        Me.FixLink.Name = UiStrings.FixLinkName
        Me.FixLink.Size = New System.Drawing.Size(63, 13)
        Me.FixLink.TabIndex = 34
        Me.FixLink.Text = UiStrings.FixLinkText
        Me.FixLink.Visible = False
        AddHandler Me.FixLink.MouseLeave, AddressOf Me.Link_MouseLeave
        AddHandler Me.FixLink.Click, AddressOf Me.FixLink_Click
        AddHandler Me.FixLink.MouseHover, AddressOf Me.Link_MouseHover
        '
        'CountSplitter1
        '
        Me.CountSplitter1.AutoSize = True
        Me.CountSplitter1.Location = New System.Drawing.Point(124, 47)
        Me.CountSplitter1.Name = UiStrings.Splitter1Name
        Me.CountSplitter1.Size = New System.Drawing.Size(9, 13)
        Me.CountSplitter1.TabIndex = 31
        Me.CountSplitter1.Text = "|"
        '
        'ExportLink
        '
        Me.ExportLink.AutoSize = True
        Me.ExportLink.ContextMenuStrip = Me.ExportMenu
        Me.ExportLink.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ExportLink.Location = New System.Drawing.Point(134, 47)
        Me.ExportLink.Name = UiStrings.ExportLinkName
        Me.ExportLink.Size = New System.Drawing.Size(49, 13)
        Me.ExportLink.TabIndex = 32
        Me.ExportLink.Tag = UiStrings.ExportLinkTag
        Me.ExportLink.Text = UiStrings.ExportLinkText
        AddHandler Me.ExportLink.MouseLeave, AddressOf Me.Link_MouseLeave
        AddHandler Me.ExportLink.Click, AddressOf Me.ExportLink_Click
        AddHandler Me.ExportLink.MouseHover, AddressOf Me.Link_MouseHover
        '
        'CountSplitter2
        '
        Me.CountSplitter2.AutoSize = True
        Me.CountSplitter2.Location = New System.Drawing.Point(183, 47)
        Me.CountSplitter2.Name = UiStrings.Splitter2Name
        Me.CountSplitter2.Size = New System.Drawing.Size(9, 13)
        Me.CountSplitter2.TabIndex = 33
        Me.CountSplitter2.Text = "|"
        '
        'DeleteMenuItem
        '
        Me.DeleteMenuItem.Name = UiStrings.DeleteMenuItemName
        Me.DeleteMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.DeleteMenuItem.Text = UiStrings.DeleteMenuItemText
        AddHandler Me.DeleteMenuItem.Click, AddressOf Me.DeleteMenuItem_Click
        '
        'CountSplitter3
        '
        Me.CountSplitter3.AutoSize = True
        Me.CountSplitter3.Location = New System.Drawing.Point(81, 47)
        Me.CountSplitter3.Name = UiStrings.Splitter3Name
        Me.CountSplitter3.Size = New System.Drawing.Size(9, 13)
        Me.CountSplitter3.TabIndex = 29
        Me.CountSplitter3.Text = "|"
        '
        'RefreshLink
        '
        Me.RefreshLink.AutoSize = True
        Me.RefreshLink.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RefreshLink.Location = New System.Drawing.Point(15, 47)
        Me.RefreshLink.Name = UiStrings.RefreshLinkName
        Me.RefreshLink.Size = New System.Drawing.Size(69, 13)
        Me.RefreshLink.TabIndex = 28
        Me.RefreshLink.Text = UiStrings.RefreshLinkText
        AddHandler Me.RefreshLink.MouseLeave, AddressOf Me.Link_MouseLeave
        AddHandler Me.RefreshLink.Click, AddressOf Me.RefreshLink_Click
        AddHandler Me.RefreshLink.MouseHover, AddressOf Me.Link_MouseHover
        '
        'Grid
        '
        Me.Grid.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.Grid.AllowUserToAddRows = False
        Me.Grid.AllowUserToDeleteRows = False
        Me.Grid.AllowUserToOrderColumns = True
        Me.Grid.AllowUserToResizeRows = False
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Grid.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.Grid.Anchor = (((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.Grid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.Grid.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font(UiStrings.ColumnHeaderFontName, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Grid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.Grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Check, Me.SAMAccountName, Me.objectClass, Me.distinguishedName, Me.CN, Me.displayName, Me.description, Me.AdminDescription, Me.mail, Me.manager, Me.userAccountControl, Me.pwdLastSet, Me.lastLogon, Me.adminCount, Me.distinguishedNameColumn, Me.canonicalName, Me.DistinguishedNameValueColumn, Me.ObjectGUID, Me.cnValueColumn, Me.employeeID, Me.EmployeeNumber, Me.st, Me.c, Me.l, Me.wWWHomePage, Me.Column25, Me.Column26, Me.Column27})
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font(UiStrings.CellFontName, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Grid.DefaultCellStyle = DataGridViewCellStyle3
        Me.Grid.Location = New System.Drawing.Point(15, 66)
        Me.Grid.Name = UiStrings.GridName
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font(UiStrings.RowHeaderFontName, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Grid.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.Grid.RowHeadersVisible = False
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Grid.RowsDefaultCellStyle = DataGridViewCellStyle5
        Me.Grid.RowTemplate.DefaultCellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Grid.RowTemplate.Height = 25
        Me.Grid.Size = New System.Drawing.Size(665, 383)
        Me.Grid.TabIndex = 27
        AddHandler Me.Grid.Paint, AddressOf Me.Grid_Paint
        '
        'Check
        '
        Me.Check.Frozen = True
        Me.Check.HeaderText = UiStrings.Column0Header
        Me.Check.Name = UiStrings.Column0Name
        Me.Check.Width = 44
        '
        'SAMAccountName
        '
        Me.SAMAccountName.Frozen = True
        Me.SAMAccountName.HeaderText = UiStrings.Column1Header
        Me.SAMAccountName.Name = UiStrings.Column1Name
        Me.SAMAccountName.Width = 80
        '
        'objectClass
        '
        Me.objectClass.Frozen = True
        Me.objectClass.HeaderText = UiStrings.Column2Header
        Me.objectClass.Name = UiStrings.Column2Name
        Me.objectClass.Width = 95
        '
        'distinguishedName
        '
        Me.distinguishedName.HeaderText = UiStrings.Column3Header
        Me.distinguishedName.Name = UiStrings.Column3Name
        Me.distinguishedName.Width = 79
        '
        'CN
        '
        Me.CN.HeaderText = UiStrings.Column4Header
        Me.CN.Name = UiStrings.Column4Name
        Me.CN.Width = 79
        '
        'displayName
        '
        Me.displayName.HeaderText = UiStrings.Column5Header
        Me.displayName.Name = UiStrings.Column5Name
        Me.displayName.Width = 79
        '
        'description
        '
        Me.description.HeaderText = UiStrings.Column6Header
        Me.description.Name = UiStrings.Column6Name
        Me.description.Width = 73
        '
        'AdminDescription
        '
        Me.AdminDescription.HeaderText = UiStrings.Column7Header
        Me.AdminDescription.Name = UiStrings.Column7Name
        Me.AdminDescription.Width = 73
        '
        'mail
        '
        Me.mail.HeaderText = UiStrings.Column8Header
        Me.mail.Name = UiStrings.Column8Name
        Me.mail.Width = 73
        '
        'manager
        '
        Me.manager.HeaderText = UiStrings.Column9Header
        Me.manager.Name = UiStrings.Column9Name
        Me.manager.Width = 73
        '
        'userAccountControl
        '
        Me.userAccountControl.HeaderText = UiStrings.Column10Header
        Me.userAccountControl.Name = UiStrings.Column10Name
        Me.userAccountControl.Width = 73
        '
        'pwdLastSet
        '
        Me.pwdLastSet.HeaderText = UiStrings.Column11Header
        Me.pwdLastSet.Name = UiStrings.Column11Name
        Me.pwdLastSet.Width = 73
        '
        'lastLogon
        '
        Me.lastLogon.HeaderText = UiStrings.Column12Header
        Me.lastLogon.Name = UiStrings.Column12Name
        Me.lastLogon.Width = 73
        '
        'adminCount
        '
        Me.adminCount.HeaderText = UiStrings.Column13Header
        Me.adminCount.Name = UiStrings.Column13Name
        Me.adminCount.Width = 73
        '
        'distinguishedNameColumn
        '
        Me.distinguishedNameColumn.HeaderText = UiStrings.Column14Header
        Me.distinguishedNameColumn.Name = UiStrings.Column14Name
        Me.distinguishedNameColumn.Width = 73
        '
        'canonicalName
        '
        Me.canonicalName.HeaderText = UiStrings.Column15Header
        Me.canonicalName.Name = UiStrings.Column15Name
        Me.canonicalName.Width = 79
        '
        'DistinguishedNameValueColumn
        '
        Me.DistinguishedNameValueColumn.HeaderText = UiStrings.Column16Header
        Me.DistinguishedNameValueColumn.Name = UiStrings.Column16Name
        Me.DistinguishedNameValueColumn.Width = 79
        '
        'ObjectGUID
        '
        Me.ObjectGUID.HeaderText = UiStrings.Column17Header
        Me.ObjectGUID.Name = UiStrings.Column17Name
        Me.ObjectGUID.Width = 79
        '
        'cnValueColumn
        '
        Me.cnValueColumn.HeaderText = UiStrings.Column18Header
        Me.cnValueColumn.Name = UiStrings.Column18Name
        Me.cnValueColumn.Width = 79
        '
        'employeeID
        '
        Me.employeeID.HeaderText = UiStrings.Column19Header
        Me.employeeID.Name = UiStrings.Column19Name
        Me.employeeID.Width = 79
        '
        'EmployeeNumber
        '
        Me.EmployeeNumber.HeaderText = UiStrings.Column20Header
        Me.EmployeeNumber.Name = UiStrings.Column20Name
        Me.EmployeeNumber.Width = 79
        '
        'st
        '
        Me.st.HeaderText = UiStrings.Column21Header
        Me.st.Name = UiStrings.Column21Name
        Me.st.Width = 79
        '
        'c
        '
        Me.c.HeaderText = UiStrings.Column22Header
        Me.c.Name = UiStrings.Column22Name
        Me.c.Width = 79
        '
        'l
        '
        Me.l.HeaderText = UiStrings.Column23Header
        Me.l.Name = UiStrings.Column23Name
        Me.l.Width = 79
        '
        'wWWHomePage
        '
        Me.wWWHomePage.HeaderText = UiStrings.Column24Header
        Me.wWWHomePage.Name = UiStrings.Column24Name
        Me.wWWHomePage.Width = 79
        '
        'Column25
        '
        Me.Column25.HeaderText = UiStrings.Column25Header
        Me.Column25.Name = UiStrings.Column25Name
        Me.Column25.Width = 79
        '
        'Column26
        '
        Me.Column26.HeaderText = UiStrings.Column26Header
        Me.Column26.Name = UiStrings.Column26Name
        Me.Column26.Width = 79
        '
        'Column27
        '
        Me.Column27.HeaderText = UiStrings.Column27Header
        Me.Column27.Name = UiStrings.Column27Name
        Me.Column27.Width = 79
        '
        'MembersCount
        '
        Me.MembersCount.AutoSize = True
        Me.MembersCount.Font = New System.Drawing.Font(UiStrings.TitleFontName, 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MembersCount.Location = New System.Drawing.Point(15, 17)
        Me.MembersCount.Name = UiStrings.MembersCountName
        Me.MembersCount.Size = New System.Drawing.Size(186, 21)
        Me.MembersCount.TabIndex = 26
        Me.MembersCount.Text = UiStrings.MembersCountText
        '
        'ActionsLink
        '
        Me.ActionsLink.AutoSize = True
        Me.ActionsLink.ContextMenuStrip = Me.ActionsMenu
        Me.ActionsLink.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ActionsLink.Location = New System.Drawing.Point(91, 47)
        Me.ActionsLink.Name = UiStrings.ActionsLinkName
        Me.ActionsLink.Size = New System.Drawing.Size(35, 13)
        Me.ActionsLink.TabIndex = 30
        Me.ActionsLink.Tag = UiStrings.ActionsLinkTag
        Me.ActionsLink.Text = UiStrings.ActionsLinkText
        AddHandler Me.ActionsLink.MouseLeave, AddressOf Me.Link_MouseLeave
        AddHandler Me.ActionsLink.Click, AddressOf Me.ActionsLink_Click
        AddHandler Me.ActionsLink.MouseHover, AddressOf Me.Link_MouseHover
        '
        'ActionsMenu
        '
        Me.ActionsMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DisableMenuItem, Me.EnableMenuItem, Me.ToolStripSeparator1, Me.DeleteMenuItem, Me.MoveToMenuItem})
        Me.ActionsMenu.Name = UiStrings.ActionsMenuName
        Me.ActionsMenu.ShowImageMargin = False
        Me.ActionsMenu.Size = New System.Drawing.Size(137, 98)
        '
        'DisableMenuItem
        '
        Me.DisableMenuItem.Name = UiStrings.DisableMenuItemName
        Me.DisableMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.DisableMenuItem.Text = UiStrings.DisableMenuItemText
        AddHandler Me.DisableMenuItem.Click, AddressOf Me.DisableMenuItem_Click
        '
        'EnableMenuItem
        '
        Me.EnableMenuItem.Name = UiStrings.EnableMenuItemName
        Me.EnableMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.EnableMenuItem.Text = UiStrings.EnableMenuItemText
        AddHandler Me.EnableMenuItem.Click, AddressOf Me.EnableMenuItem_Click
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = UiStrings.SeparatorName
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(133, 6)
        '
        'MessageLabel
        '
        Me.MessageLabel.Anchor = (((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.MessageLabel.Location = New System.Drawing.Point(3, 210)
        Me.MessageLabel.Name = UiStrings.MessageLabelName
        Me.MessageLabel.Size = New System.Drawing.Size(694, 97)
        Me.MessageLabel.TabIndex = 35
        Me.MessageLabel.Text = UiStrings.MessageLabelText
        Me.MessageLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FileExport
        '
        Me.FileExport.Filter = UiStrings.FileExportFilter
        Me.FileExport.RestoreDirectory = True
        '
        'TextExport
        '
        Me.TextExport.Filter = UiStrings.TextExportFilter
        Me.TextExport.RestoreDirectory = True
        '
        'ScanProgress
        '
        Me.ScanProgress.Anchor = ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.ScanProgress.Location = New System.Drawing.Point(34, 94)
        Me.ScanProgress.Name = UiStrings.ScanProgressName
        Me.ScanProgress.Size = New System.Drawing.Size(629, 20)
        Me.ScanProgress.TabIndex = 36
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.CancelButton.Location = New System.Drawing.Point(588, 119)
        Me.CancelButton.Name = UiStrings.CancelButtonName
        Me.CancelButton.Size = New System.Drawing.Size(75, 20)
        Me.CancelButton.TabIndex = 37
        Me.CancelButton.Text = UiStrings.CancelButtonText
        Me.CancelButton.UseVisualStyleBackColor = True
        Me.CancelButton.Visible = False
        AddHandler Me.CancelButton.Click, AddressOf Me.CancelButton_Click
        '
        'DirectoryBrowserControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.FixLink)
        Me.Controls.Add(Me.CountSplitter1)
        Me.Controls.Add(Me.ExportLink)
        Me.Controls.Add(Me.CountSplitter2)
        Me.Controls.Add(Me.CountSplitter3)
        Me.Controls.Add(Me.RefreshLink)
        Me.Controls.Add(Me.Grid)
        Me.Controls.Add(Me.MembersCount)
        Me.Controls.Add(Me.ActionsLink)
        Me.Controls.Add(Me.MessageLabel)
        Me.Controls.Add(Me.ScanProgress)
        Me.Name = UiStrings.ControlName
        Me.Size = New System.Drawing.Size(697, 467)
        Me.ExportMenu.ResumeLayout(False)
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ActionsMenu.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
