Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer = Nothing

    Private WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents nav_main1 As AboutPanel
    Friend WithEvents nav_domaincontrollers1 As ItemPickerPanel
    Friend WithEvents nav_computer_properties1 As AccountOptionsPanel
    Friend WithEvents pnl_main As System.Windows.Forms.Panel
    Private WithEvents btnShowDomains As LandaLia.kButton
    Private WithEvents btnConnect As LandaLia.kButton
    Private WithEvents btnShowUsers As LandaLia.kButton
    Private WithEvents btnShowComputers As LandaLia.kButton
    Private WithEvents btnHome As LandaLia.kButton
    Friend WithEvents pnl_users As System.Windows.Forms.Panel
    Private WithEvents btnRefresh As LandaLia.kButton
    Private WithEvents btnStart As LandaLia.kButton
    Private WithEvents pnl_backup As System.Windows.Forms.Panel
    Private WithEvents btnNext As LandaLia.kButton
    Private WithEvents btnBack As LandaLia.kButton
    Public WithEvents OuBrowser As TreeBrowser
    Private WithEvents nav_user_properties As AttributeNavigation
    Private WithEvents nav_scanning As DirectoryBrowserControl
    Private WithEvents nav_connect As CredentialsPanel
    Public WithEvents Icons As System.Windows.Forms.ImageList

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso (components IsNot Nothing) Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Erforderlich für Designer
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        nav_connect = New CredentialsPanel
        nav_scanning = New DirectoryBrowserControl
        nav_user_properties = New AttributeNavigation
        OuBrowser = New TreeBrowser
        nav_domaincontrollers1 = New ItemPickerPanel
        nav_main1 = New AboutPanel
        nav_computer_properties1 = New AccountOptionsPanel
        pnl_main = New System.Windows.Forms.Panel
        btnShowDomains = New LandaLia.kButton
        btnConnect = New LandaLia.kButton
        btnShowUsers = New LandaLia.kButton
        btnShowComputers = New LandaLia.kButton
        btnHome = New LandaLia.kButton
        pnl_users = New System.Windows.Forms.Panel
        btnRefresh = New LandaLia.kButton
        btnStart = New LandaLia.kButton
        pnl_backup = New System.Windows.Forms.Panel
        btnNext = New LandaLia.kButton
        btnBack = New LandaLia.kButton
        Icons = New System.Windows.Forms.ImageList(components)
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.pnl_main.SuspendLayout()
        Me.pnl_users.SuspendLayout()
        Me.pnl_backup.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BackColor = System.Drawing.Color.White
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.nav_connect)
        Me.SplitContainer1.Panel1.Controls.Add(Me.nav_scanning)
        Me.SplitContainer1.Panel1.Controls.Add(Me.nav_user_properties)
        Me.SplitContainer1.Panel1.Controls.Add(Me.OuBrowser)
        Me.SplitContainer1.Panel1.Controls.Add(Me.nav_domaincontrollers1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.nav_main1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.nav_computer_properties1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.pnl_main)
        Me.SplitContainer1.Panel2.Controls.Add(Me.pnl_users)
        Me.SplitContainer1.Panel2.Controls.Add(Me.pnl_backup)
        Me.SplitContainer1.Size = New System.Drawing.Size(624, 452)
        Me.SplitContainer1.SplitterDistance = 344
        Me.SplitContainer1.TabIndex = 0
        '
        'nav_backup
        '
        Me.nav_connect.BackColor = System.Drawing.Color.White
        Me.nav_connect.Dock = System.Windows.Forms.DockStyle.Fill
        Me.nav_connect.Location = New System.Drawing.Point(0, 0)
        Me.nav_connect.Name = "nav_backup"
        Me.nav_connect.Size = New System.Drawing.Size(624, 344)
        Me.nav_connect.TabIndex = 9
        '
        'nav_scanning
        '
        Me.nav_scanning.BackColor = System.Drawing.Color.White
        Me.nav_scanning.Dock = System.Windows.Forms.DockStyle.Fill
        Me.nav_scanning.Location = New System.Drawing.Point(0, 0)
        Me.nav_scanning.Name = "nav_scanning"
        Me.nav_scanning.Size = New System.Drawing.Size(624, 344)
        Me.nav_scanning.TabIndex = 8
        '
        'nav_configre
        '
        Me.nav_user_properties.BackColor = System.Drawing.Color.White
        Me.nav_user_properties.Dock = System.Windows.Forms.DockStyle.Fill
        Me.nav_user_properties.Location = New System.Drawing.Point(0, 0)
        Me.nav_user_properties.Name = "nav_configre"
        Me.nav_user_properties.Size = New System.Drawing.Size(624, 344)
        Me.nav_user_properties.TabIndex = 7
        '
        'nav_usersandcomputers
        '
        Me.OuBrowser.BackColor = System.Drawing.Color.White
        Me.OuBrowser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OuBrowser.Location = New System.Drawing.Point(0, 0)
        Me.OuBrowser.Name = "nav_usersandcomputers"
        Me.OuBrowser.Size = New System.Drawing.Size(624, 344)
        Me.OuBrowser.TabIndex = 6
        '
        'nav_Domaincontrollers
        '
        Me.nav_domaincontrollers1.BackColor = System.Drawing.Color.White
        Me.nav_domaincontrollers1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.nav_domaincontrollers1.Location = New System.Drawing.Point(0, 0)
        Me.nav_domaincontrollers1.Name = "nav_Domaincontrollers"
        Me.nav_domaincontrollers1.Size = New System.Drawing.Size(624, 344)
        Me.nav_domaincontrollers1.TabIndex = 2
        '
        'nav_main
        '
        Me.nav_main1.BackColor = System.Drawing.Color.White
        Me.nav_main1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.nav_main1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.nav_main1.Location = New System.Drawing.Point(0, 0)
        Me.nav_main1.Name = "nav_main"
        Me.nav_main1.Size = New System.Drawing.Size(624, 344)
        Me.nav_main1.TabIndex = 1
        '
        'nav_computer_properties
        '
        Me.nav_computer_properties1.BackColor = System.Drawing.Color.White
        Me.nav_computer_properties1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.nav_computer_properties1.Location = New System.Drawing.Point(0, 0)
        Me.nav_computer_properties1.Name = "nav_computer_properties"
        Me.nav_computer_properties1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.nav_computer_properties1.Size = New System.Drawing.Size(624, 344)
        Me.nav_computer_properties1.TabIndex = 4
        '
        'pnl_main
        '
        Me.pnl_main.Controls.Add(Me.btnShowDomains)
        Me.pnl_main.Controls.Add(Me.btnConnect)
        Me.pnl_main.Controls.Add(Me.btnShowUsers)
        Me.pnl_main.Controls.Add(Me.btnShowComputers)
        Me.pnl_main.Controls.Add(Me.btnHome)
        Me.pnl_main.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_main.Location = New System.Drawing.Point(0, 0)
        Me.pnl_main.Name = "pnl_main"
        Me.pnl_main.Size = New System.Drawing.Size(624, 104)
        Me.pnl_main.TabIndex = 22
        '
        'Button7
        '
        Me.btnShowDomains.BackColor = System.Drawing.Color.Transparent
        Me.btnShowDomains.BorderColorInnerNormal = System.Drawing.Color.LightYellow
        Me.btnShowDomains.BorderColorOuterNormal = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnShowDomains.ButtonAlignement = LandaLia.TextAlignement.FarCenter
        Me.btnShowDomains.ButtonStyle = LandaLia.ImageDisplayStyle.ImageLeftTextRight
        Me.btnShowDomains.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnShowDomains.Image = Global.Active_Directory_Cleaner.Properties.Resources.Wi0015Bitmap32
        Me.btnShowDomains.Location = New System.Drawing.Point(145, 52)
        Me.btnShowDomains.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnShowDomains.Name = "Button7"
        Me.btnShowDomains.Size = New System.Drawing.Size(144, 41)
        Me.btnShowDomains.TabIndex = 25
        Me.btnShowDomains.TextCtrl = "show all domains "
        '
        'Button2
        '
        Me.btnConnect.BackColor = System.Drawing.Color.Transparent
        Me.btnConnect.BorderColorInnerNormal = System.Drawing.Color.LightYellow
        Me.btnConnect.BorderColorOuterNormal = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnConnect.ButtonAlignement = LandaLia.TextAlignement.FarCenter
        Me.btnConnect.ButtonStyle = LandaLia.ImageDisplayStyle.ImageLeftTextRight
        Me.btnConnect.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnConnect.Image = Global.Active_Directory_Cleaner.Properties.Resources.Wi0097Bitmap32
        Me.btnConnect.Location = New System.Drawing.Point(31, 52)
        Me.btnConnect.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnConnect.Name = "Button2"
        Me.btnConnect.Size = New System.Drawing.Size(106, 41)
        Me.btnConnect.TabIndex = 24
        Me.btnConnect.TextCtrl = "connect"
        '
        'Button5
        '
        Me.btnShowUsers.BackColor = System.Drawing.Color.Transparent
        Me.btnShowUsers.BorderColorInnerNormal = System.Drawing.Color.LightYellow
        Me.btnShowUsers.BorderColorOuterNormal = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnShowUsers.ButtonAlignement = LandaLia.TextAlignement.FarCenter
        Me.btnShowUsers.ButtonStyle = LandaLia.ImageDisplayStyle.ImageLeftTextRight
        Me.btnShowUsers.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnShowUsers.Image = Global.Active_Directory_Cleaner.Properties.Resources.Wi0026Bitmap32
        Me.btnShowUsers.Location = New System.Drawing.Point(297, 11)
        Me.btnShowUsers.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnShowUsers.Name = "Button5"
        Me.btnShowUsers.Size = New System.Drawing.Size(138, 41)
        Me.btnShowUsers.TabIndex = 23
        Me.btnShowUsers.TextCtrl = "show users"
        '
        'Button4
        '
        Me.btnShowComputers.BackColor = System.Drawing.Color.Transparent
        Me.btnShowComputers.BorderColorInnerNormal = System.Drawing.Color.LightYellow
        Me.btnShowComputers.BorderColorOuterNormal = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnShowComputers.ButtonAlignement = LandaLia.TextAlignement.FarCenter
        Me.btnShowComputers.ButtonStyle = LandaLia.ImageDisplayStyle.ImageLeftTextRight
        Me.btnShowComputers.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnShowComputers.Image = Global.Active_Directory_Cleaner.Properties.Resources.Ac0026Bitmap32
        Me.btnShowComputers.Location = New System.Drawing.Point(145, 11)
        Me.btnShowComputers.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnShowComputers.Name = "Button4"
        Me.btnShowComputers.Size = New System.Drawing.Size(144, 41)
        Me.btnShowComputers.TabIndex = 22
        Me.btnShowComputers.TextCtrl = "show computers"
        '
        'Button3
        '
        Me.btnHome.BackColor = System.Drawing.Color.Transparent
        Me.btnHome.BorderColorInnerNormal = System.Drawing.Color.LightYellow
        Me.btnHome.BorderColorOuterNormal = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnHome.ButtonAlignement = LandaLia.TextAlignement.FarCenter
        Me.btnHome.ButtonStyle = LandaLia.ImageDisplayStyle.ImageLeftTextRight
        Me.btnHome.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHome.Image = Global.Active_Directory_Cleaner.Properties.Resources.Wi0149Bitmap32
        Me.btnHome.Location = New System.Drawing.Point(31, 11)
        Me.btnHome.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.btnHome.Name = "Button3"
        Me.btnHome.Size = New System.Drawing.Size(106, 41)
        Me.btnHome.TabIndex = 21
        Me.btnHome.TextCtrl = "home"
        '
        'pnl_users
        '
        Me.pnl_users.BackColor = System.Drawing.Color.White
        Me.pnl_users.Controls.Add(Me.btnRefresh)
        Me.pnl_users.Controls.Add(Me.btnStart)
        Me.pnl_users.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_users.Location = New System.Drawing.Point(0, 0)
        Me.pnl_users.Name = "pnl_users"
        Me.pnl_users.Size = New System.Drawing.Size(624, 104)
        Me.pnl_users.TabIndex = 21
        '
        'Button1
        '
        Me.btnRefresh.BackColor = System.Drawing.Color.Transparent
        Me.btnRefresh.BorderColorInnerNormal = System.Drawing.Color.LightYellow
        Me.btnRefresh.BorderColorOuterNormal = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnRefresh.ButtonStyle = LandaLia.ImageDisplayStyle.ImageLeftTextRight
        Me.btnRefresh.Image = Global.Active_Directory_Cleaner.Properties.Resources.Ni0070Bitmap24
        Me.btnRefresh.Location = New System.Drawing.Point(8, 31)
        Me.btnRefresh.Name = "Button1"
        Me.btnRefresh.Size = New System.Drawing.Size(96, 43)
        Me.btnRefresh.TabIndex = 2
        Me.btnRefresh.TextCtrl = "refresh"
        '
        'Button
        '
        Me.btnStart.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnStart.BackColor = System.Drawing.Color.Transparent
        Me.btnStart.BorderColorInnerNormal = System.Drawing.Color.LightYellow
        Me.btnStart.BorderColorOuterNormal = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnStart.ButtonStyle = LandaLia.ImageDisplayStyle.ImageLeftTextRight
        Me.btnStart.Image = Global.Active_Directory_Cleaner.Properties.Resources.Ni0070Bitmap24
        Me.btnStart.Location = New System.Drawing.Point(521, 31)
        Me.btnStart.Name = "Button"
        Me.btnStart.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnStart.Size = New System.Drawing.Size(96, 43)
        Me.btnStart.TabIndex = 3
        Me.btnStart.TextCtrl = "start"
        '
        'pnl_backup
        '
        Me.pnl_backup.Controls.Add(Me.btnNext)
        Me.pnl_backup.Controls.Add(Me.btnBack)
        Me.pnl_backup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_backup.Location = New System.Drawing.Point(0, 0)
        Me.pnl_backup.Name = "pnl_backup"
        Me.pnl_backup.Size = New System.Drawing.Size(624, 104)
        Me.pnl_backup.TabIndex = 24
        '
        'Button6
        '
        Me.btnNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNext.BackColor = System.Drawing.Color.Transparent
        Me.btnNext.BorderColorInnerNormal = System.Drawing.Color.LightYellow
        Me.btnNext.BorderColorOuterNormal = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnNext.ButtonStyle = LandaLia.ImageDisplayStyle.ImageLeftTextRight
        Me.btnNext.Image = Global.Active_Directory_Cleaner.Properties.Resources.Ni0070Bitmap24
        Me.btnNext.Location = New System.Drawing.Point(521, 31)
        Me.btnNext.Name = "Button6"
        Me.btnNext.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnNext.Size = New System.Drawing.Size(96, 43)
        Me.btnNext.TabIndex = 3
        Me.btnNext.TextCtrl = "next"
        '
        'Button2
        '
        Me.btnBack.BackColor = System.Drawing.Color.Transparent
        Me.btnBack.BorderColorInnerNormal = System.Drawing.Color.LightYellow
        Me.btnBack.BorderColorOuterNormal = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnBack.ButtonStyle = LandaLia.ImageDisplayStyle.ImageLeftTextRight
        Me.btnBack.Image = Global.Active_Directory_Cleaner.Properties.Resources.Ni0070Bitmap24
        Me.btnBack.Location = New System.Drawing.Point(8, 31)
        Me.btnBack.Name = "Button2"
        Me.btnBack.Size = New System.Drawing.Size(96, 43)
        Me.btnBack.TabIndex = 2
        Me.btnBack.TextCtrl = "back"
        '
        'ImageList1
        '
        Me.Icons.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.Icons.TransparentColor = System.Drawing.Color.Transparent
        Me.Icons.Images.SetKeyName(0, "")
        Me.Icons.Images.SetKeyName(1, "")
        Me.Icons.Images.SetKeyName(2, "")
        Me.Icons.Images.SetKeyName(3, "")
        Me.Icons.Images.SetKeyName(4, "")
        Me.Icons.Images.SetKeyName(5, "")
        Me.Icons.Images.SetKeyName(6, "")
        Me.Icons.Images.SetKeyName(7, "")
        Me.Icons.Images.SetKeyName(8, "")
        Me.Icons.Images.SetKeyName(9, "")
        Me.Icons.Images.SetKeyName(10, "")
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(624, 452)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(632, 479)
        Me.Name = "MainForm"
        Me.Text = "Active Directory Cleaner"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.pnl_main.ResumeLayout(False)
        Me.pnl_users.ResumeLayout(False)
        Me.pnl_backup.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
