Imports DeQmaTechThemeBase.CheckBox
Imports DeQmaTechThemeBase.TrackBar
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class _opations
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(_opations))
        Me.P_TITLE = New System.Windows.Forms.Panel()
        Me.CloseBtn1 = New CloseBtn()
        Me.L_apptitle = New System.Windows.Forms.Label()
        Me.P_t = New System.Windows.Forms.Panel()
        Me.P_d = New System.Windows.Forms.Panel()
        Me.P_u = New System.Windows.Forms.Panel()
        Me.P_r = New System.Windows.Forms.Panel()
        Me.P_l = New System.Windows.Forms.Panel()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.T_DownloadingUploadingTimeout = New GoogleMDTextBox()
        Me.Tbr_ThumbnailOpacity = New ColoredTrackbar()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.GroupBoxWithTitle4 = New GroupBoxWithTitle()
        Me.CB_SetProxy = New ascCheckBox()
        Me.P_Proxy = New System.Windows.Forms.Panel()
        Me.T_ProxyPort = New RoundedTextbox()
        Me.T_ProxyPassword = New RoundedTextbox()
        Me.T_ProxyUsername = New RoundedTextbox()
        Me.T_ProxyIP = New RoundedTextbox()
        Me.T_IDMoutput = New TextboxButton()
        Me.GroupBoxWithTitle1 = New GroupBoxWithTitle()
        Me.Num_LimitResults = New FlatTrackBar()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CB_fontsNam = New LinesCombobox()
        Me.CB_fontsSze = New LinesCombobox()
        Me.CB_UploadingFilesByDragDrop = New RoundFlatCheckbox()
        Me.GroupBoxWithTitle2 = New GroupBoxWithTitle()
        Me.LThumbnailOpacityVal = New System.Windows.Forms.Label()
        Me.CBx_thumbnail = New RoundFlatCheckbox()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.GroupBoxWithTitle3 = New GroupBoxWithTitle()
        Me.L_UploadMagnet_Register = New System.Windows.Forms.Label()
        Me.ProgressIndicator1 = New ProgressIndicator()
        Me.T_UploadMagnet_apikey = New System.Windows.Forms.Label()
        Me.T_UploadMagnet_user = New RoundedTextbox()
        Me.B_UploadMagnet_login = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.T_UploadMagnet_pass = New RoundedTextbox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.P_TITLE.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBoxWithTitle4.SuspendLayout()
        Me.P_Proxy.SuspendLayout()
        Me.GroupBoxWithTitle1.SuspendLayout()
        Me.GroupBoxWithTitle2.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.GroupBoxWithTitle3.SuspendLayout()
        Me.SuspendLayout()
        '
        'P_TITLE
        '
        Me.P_TITLE.BackColor = System.Drawing.Color.White
        Me.P_TITLE.Controls.Add(Me.CloseBtn1)
        Me.P_TITLE.Controls.Add(Me.L_apptitle)
        Me.P_TITLE.Controls.Add(Me.P_t)
        Me.P_TITLE.Dock = System.Windows.Forms.DockStyle.Top
        Me.P_TITLE.Location = New System.Drawing.Point(2, 2)
        Me.P_TITLE.Name = "P_TITLE"
        Me.P_TITLE.Size = New System.Drawing.Size(376, 27)
        Me.P_TITLE.TabIndex = 75
        '
        'CloseBtn1
        '
        Me.CloseBtn1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseBtn1.BackColor = System.Drawing.Color.White
        Me.CloseBtn1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.CloseBtn1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CloseBtn1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CloseBtn1.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.CloseBtn1.FlatAppearance.BorderSize = 0
        Me.CloseBtn1.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(207, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.CloseBtn1.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(231, Byte), Integer), CType(CType(76, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.CloseBtn1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CloseBtn1.Image = CType(resources.GetObject("CloseBtn1.Image"), System.Drawing.Image)
        Me.CloseBtn1.Location = New System.Drawing.Point(326, 0)
        Me.CloseBtn1.MaximumSize = New System.Drawing.Size(52, 26)
        Me.CloseBtn1.MinimumSize = New System.Drawing.Size(52, 26)
        Me.CloseBtn1.Name = "CloseBtn1"
        Me.CloseBtn1.Size = New System.Drawing.Size(52, 26)
        Me.CloseBtn1.TabIndex = 14
        Me.CloseBtn1.TabStop = False
        Me.CloseBtn1.UseVisualStyleBackColor = False
        '
        'L_apptitle
        '
        Me.L_apptitle.AutoSize = True
        Me.L_apptitle.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.L_apptitle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(243, Byte), Integer))
        Me.L_apptitle.Location = New System.Drawing.Point(10, 4)
        Me.L_apptitle.Name = "L_apptitle"
        Me.L_apptitle.Size = New System.Drawing.Size(90, 19)
        Me.L_apptitle.TabIndex = 2
        Me.L_apptitle.Text = "Preferences"
        '
        'P_t
        '
        Me.P_t.BackColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.P_t.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.P_t.Location = New System.Drawing.Point(0, 26)
        Me.P_t.Name = "P_t"
        Me.P_t.Size = New System.Drawing.Size(376, 1)
        Me.P_t.TabIndex = 12
        '
        'P_d
        '
        Me.P_d.BackColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.P_d.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.P_d.Location = New System.Drawing.Point(2, 495)
        Me.P_d.Name = "P_d"
        Me.P_d.Size = New System.Drawing.Size(376, 2)
        Me.P_d.TabIndex = 74
        '
        'P_u
        '
        Me.P_u.BackColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.P_u.Dock = System.Windows.Forms.DockStyle.Top
        Me.P_u.Location = New System.Drawing.Point(2, 0)
        Me.P_u.Name = "P_u"
        Me.P_u.Size = New System.Drawing.Size(376, 2)
        Me.P_u.TabIndex = 73
        '
        'P_r
        '
        Me.P_r.BackColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.P_r.Dock = System.Windows.Forms.DockStyle.Right
        Me.P_r.Location = New System.Drawing.Point(378, 0)
        Me.P_r.Name = "P_r"
        Me.P_r.Size = New System.Drawing.Size(2, 497)
        Me.P_r.TabIndex = 72
        '
        'P_l
        '
        Me.P_l.BackColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.P_l.Dock = System.Windows.Forms.DockStyle.Left
        Me.P_l.Location = New System.Drawing.Point(0, 0)
        Me.P_l.Name = "P_l"
        Me.P_l.Size = New System.Drawing.Size(2, 497)
        Me.P_l.TabIndex = 71
        '
        'ImageList1
        '
        Me.ImageList1.Images.Add(Global.MediaFire_Explorer.My.Resources.Resources.settings_16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "icons8-services-16.png")
        '
        'T_DownloadingUploadingTimeout
        '
        Me.T_DownloadingUploadingTimeout.FocusedColor = "#508ef5"
        Me.T_DownloadingUploadingTimeout.FontColor = "#0061D5"
        Me.T_DownloadingUploadingTimeout.IsEnabled = True
        Me.T_DownloadingUploadingTimeout.Location = New System.Drawing.Point(265, 238)
        Me.T_DownloadingUploadingTimeout.MaxLength = 32767
        Me.T_DownloadingUploadingTimeout.Multiline = False
        Me.T_DownloadingUploadingTimeout.Name = "T_DownloadingUploadingTimeout"
        Me.T_DownloadingUploadingTimeout.ReadOnly = False
        Me.T_DownloadingUploadingTimeout.Size = New System.Drawing.Size(32, 24)
        Me.T_DownloadingUploadingTimeout.TabIndex = 10
        Me.T_DownloadingUploadingTimeout.TextAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.T_DownloadingUploadingTimeout, "e.g. 100")
        Me.T_DownloadingUploadingTimeout.UseSystemPasswordChar = False
        '
        'Tbr_ThumbnailOpacity
        '
        Me.Tbr_ThumbnailOpacity.BackColor = System.Drawing.Color.Transparent
        Me.Tbr_ThumbnailOpacity.BarInnerColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.Tbr_ThumbnailOpacity.BarOuterColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.Tbr_ThumbnailOpacity.BarPenColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.Tbr_ThumbnailOpacity.BorderRoundRectSize = New System.Drawing.Size(8, 8)
        Me.Tbr_ThumbnailOpacity.ElapsedInnerColor = System.Drawing.Color.FromArgb(CType(CType(99, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(161, Byte), Integer))
        Me.Tbr_ThumbnailOpacity.ElapsedOuterColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(205, Byte), Integer), CType(CType(114, Byte), Integer))
        Me.Tbr_ThumbnailOpacity.LargeChange = CType(5UI, UInteger)
        Me.Tbr_ThumbnailOpacity.Location = New System.Drawing.Point(163, 33)
        Me.Tbr_ThumbnailOpacity.Maximum = 10
        Me.Tbr_ThumbnailOpacity.Name = "Tbr_ThumbnailOpacity"
        Me.Tbr_ThumbnailOpacity.Size = New System.Drawing.Size(148, 10)
        Me.Tbr_ThumbnailOpacity.SmallChange = CType(1UI, UInteger)
        Me.Tbr_ThumbnailOpacity.TabIndex = 6
        Me.Tbr_ThumbnailOpacity.Text = "TrackbarEX1"
        Me.Tbr_ThumbnailOpacity.ThumbRoundRectSize = New System.Drawing.Size(8, 8)
        Me.ToolTip1.SetToolTip(Me.Tbr_ThumbnailOpacity, "Thumbnail Opacity")
        Me.Tbr_ThumbnailOpacity.Value = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(124, Byte), Integer), CType(CType(133, Byte), Integer), CType(CType(142, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(18, 238)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(243, 15)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Downloading/Uploading Timeout (minutes):"
        '
        'TabControl1
        '
        Me.TabControl1.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(2, 29)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(376, 466)
        Me.TabControl1.TabIndex = 78
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.White
        Me.TabPage1.Controls.Add(Me.GroupBoxWithTitle4)
        Me.TabPage1.Controls.Add(Me.T_IDMoutput)
        Me.TabPage1.Controls.Add(Me.GroupBoxWithTitle1)
        Me.TabPage1.Controls.Add(Me.CB_UploadingFilesByDragDrop)
        Me.TabPage1.Controls.Add(Me.T_DownloadingUploadingTimeout)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.GroupBoxWithTitle2)
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(368, 437)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "General"
        '
        'GroupBoxWithTitle4
        '
        Me.GroupBoxWithTitle4.BackColor = System.Drawing.Color.Transparent
        Me.GroupBoxWithTitle4.Controls.Add(Me.CB_SetProxy)
        Me.GroupBoxWithTitle4.Controls.Add(Me.P_Proxy)
        Me.GroupBoxWithTitle4.GroupboxBorderColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.GroupBoxWithTitle4.Location = New System.Drawing.Point(13, 300)
        Me.GroupBoxWithTitle4.MinimumSize = New System.Drawing.Size(136, 50)
        Me.GroupBoxWithTitle4.Name = "GroupBoxWithTitle4"
        Me.GroupBoxWithTitle4.Padding = New System.Windows.Forms.Padding(5, 28, 5, 5)
        Me.GroupBoxWithTitle4.Size = New System.Drawing.Size(343, 123)
        Me.GroupBoxWithTitle4.TabIndex = 15
        Me.GroupBoxWithTitle4.Text = "Proxy"
        Me.GroupBoxWithTitle4.TitleboxBackgroundColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.GroupBoxWithTitle4.TitleboxBorderColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.GroupBoxWithTitle4.TitleForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.GroupBoxWithTitle4.TitleTextAlignment = System.Drawing.StringAlignment.Center
        Me.GroupBoxWithTitle4.TitleTextFont = New System.Drawing.Font("Tahoma", 9.0!)
        '
        'CB_SetProxy
        '
        Me.CB_SetProxy.CheckboxBoardColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.CB_SetProxy.CheckColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CB_SetProxy.Checked = False
        Me.CB_SetProxy.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CB_SetProxy.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.CB_SetProxy.ForeColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.CB_SetProxy.Location = New System.Drawing.Point(18, 29)
        Me.CB_SetProxy.Name = "CB_SetProxy"
        Me.CB_SetProxy.Size = New System.Drawing.Size(91, 17)
        Me.CB_SetProxy.TabIndex = 9
        Me.CB_SetProxy.Text = "Use Proxy"
        '
        'P_Proxy
        '
        Me.P_Proxy.BackColor = System.Drawing.Color.White
        Me.P_Proxy.Controls.Add(Me.T_ProxyPort)
        Me.P_Proxy.Controls.Add(Me.T_ProxyPassword)
        Me.P_Proxy.Controls.Add(Me.T_ProxyUsername)
        Me.P_Proxy.Controls.Add(Me.T_ProxyIP)
        Me.P_Proxy.Enabled = False
        Me.P_Proxy.Location = New System.Drawing.Point(37, 52)
        Me.P_Proxy.Name = "P_Proxy"
        Me.P_Proxy.Size = New System.Drawing.Size(297, 63)
        Me.P_Proxy.TabIndex = 8
        '
        'T_ProxyPort
        '
        Me.T_ProxyPort.EnabledCalc = True
        Me.T_ProxyPort.FocusedBoardColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.T_ProxyPort.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.T_ProxyPort.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(97, Byte), Integer), CType(CType(213, Byte), Integer))
        Me.T_ProxyPort.Location = New System.Drawing.Point(172, 4)
        Me.T_ProxyPort.MaxLength = 32767
        Me.T_ProxyPort.MultiLine = False
        Me.T_ProxyPort.Name = "T_ProxyPort"
        Me.T_ProxyPort.ReadOnly = False
        Me.T_ProxyPort.Size = New System.Drawing.Size(120, 25)
        Me.T_ProxyPort.TabIndex = 3
        Me.T_ProxyPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.T_ProxyPort.ToolTipTextbox = "proxy port"
        Me.T_ProxyPort.unEnabledBoardColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.T_ProxyPort.unEnabledTextForeColor = System.Drawing.Color.FromArgb(CType(CType(124, Byte), Integer), CType(CType(133, Byte), Integer), CType(CType(142, Byte), Integer))
        Me.T_ProxyPort.unFocusedBoardColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.T_ProxyPort.UseSystemPasswordChar = False
        Me.T_ProxyPort.WaterMarkColor = System.Drawing.Color.Gray
        Me.T_ProxyPort.WaterMarkText = "proxy port..."
        '
        'T_ProxyPassword
        '
        Me.T_ProxyPassword.EnabledCalc = True
        Me.T_ProxyPassword.FocusedBoardColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.T_ProxyPassword.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.T_ProxyPassword.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(97, Byte), Integer), CType(CType(213, Byte), Integer))
        Me.T_ProxyPassword.Location = New System.Drawing.Point(172, 35)
        Me.T_ProxyPassword.MaxLength = 32767
        Me.T_ProxyPassword.MultiLine = False
        Me.T_ProxyPassword.Name = "T_ProxyPassword"
        Me.T_ProxyPassword.ReadOnly = False
        Me.T_ProxyPassword.Size = New System.Drawing.Size(120, 25)
        Me.T_ProxyPassword.TabIndex = 2
        Me.T_ProxyPassword.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.T_ProxyPassword.ToolTipTextbox = "password"
        Me.T_ProxyPassword.unEnabledBoardColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.T_ProxyPassword.unEnabledTextForeColor = System.Drawing.Color.FromArgb(CType(CType(124, Byte), Integer), CType(CType(133, Byte), Integer), CType(CType(142, Byte), Integer))
        Me.T_ProxyPassword.unFocusedBoardColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.T_ProxyPassword.UseSystemPasswordChar = False
        Me.T_ProxyPassword.WaterMarkColor = System.Drawing.Color.Gray
        Me.T_ProxyPassword.WaterMarkText = "password..."
        '
        'T_ProxyUsername
        '
        Me.T_ProxyUsername.EnabledCalc = True
        Me.T_ProxyUsername.FocusedBoardColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.T_ProxyUsername.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.T_ProxyUsername.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(97, Byte), Integer), CType(CType(213, Byte), Integer))
        Me.T_ProxyUsername.Location = New System.Drawing.Point(5, 34)
        Me.T_ProxyUsername.MaxLength = 32767
        Me.T_ProxyUsername.MultiLine = False
        Me.T_ProxyUsername.Name = "T_ProxyUsername"
        Me.T_ProxyUsername.ReadOnly = False
        Me.T_ProxyUsername.Size = New System.Drawing.Size(161, 25)
        Me.T_ProxyUsername.TabIndex = 1
        Me.T_ProxyUsername.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.T_ProxyUsername.ToolTipTextbox = "username"
        Me.T_ProxyUsername.unEnabledBoardColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.T_ProxyUsername.unEnabledTextForeColor = System.Drawing.Color.FromArgb(CType(CType(124, Byte), Integer), CType(CType(133, Byte), Integer), CType(CType(142, Byte), Integer))
        Me.T_ProxyUsername.unFocusedBoardColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.T_ProxyUsername.UseSystemPasswordChar = False
        Me.T_ProxyUsername.WaterMarkColor = System.Drawing.Color.Gray
        Me.T_ProxyUsername.WaterMarkText = "username..."
        '
        'T_ProxyIP
        '
        Me.T_ProxyIP.EnabledCalc = True
        Me.T_ProxyIP.FocusedBoardColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.T_ProxyIP.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.T_ProxyIP.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(97, Byte), Integer), CType(CType(213, Byte), Integer))
        Me.T_ProxyIP.Location = New System.Drawing.Point(5, 3)
        Me.T_ProxyIP.MaxLength = 32767
        Me.T_ProxyIP.MultiLine = False
        Me.T_ProxyIP.Name = "T_ProxyIP"
        Me.T_ProxyIP.ReadOnly = False
        Me.T_ProxyIP.Size = New System.Drawing.Size(161, 25)
        Me.T_ProxyIP.TabIndex = 0
        Me.T_ProxyIP.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.T_ProxyIP.ToolTipTextbox = "proxy ip address"
        Me.T_ProxyIP.unEnabledBoardColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.T_ProxyIP.unEnabledTextForeColor = System.Drawing.Color.FromArgb(CType(CType(124, Byte), Integer), CType(CType(133, Byte), Integer), CType(CType(142, Byte), Integer))
        Me.T_ProxyIP.unFocusedBoardColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.T_ProxyIP.UseSystemPasswordChar = False
        Me.T_ProxyIP.WaterMarkColor = System.Drawing.Color.Gray
        Me.T_ProxyIP.WaterMarkText = "proxy ip address..."
        '
        'T_IDMoutput
        '
        Me.T_IDMoutput.AutoCompleteCustomSource = Nothing
        Me.T_IDMoutput.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.T_IDMoutput.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.T_IDMoutput.ButtonBorderColor = System.Drawing.Color.Green
        Me.T_IDMoutput.ButtonBorderSize = 0
        Me.T_IDMoutput.ButtonMouseDownBackColor = System.Drawing.Color.Gainsboro
        Me.T_IDMoutput.ButtonMouseOverBackColor = System.Drawing.Color.WhiteSmoke
        Me.T_IDMoutput.ButtonVisible = True
        Me.T_IDMoutput.FilledButtonImage = My.Resources.Resources.folder16
        Me.T_IDMoutput.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.T_IDMoutput.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(97, Byte), Integer), CType(CType(213, Byte), Integer))
        Me.T_IDMoutput.HoverButtonImage = My.Resources.Resources.folder16
        Me.T_IDMoutput.Location = New System.Drawing.Point(13, 264)
        Me.T_IDMoutput.MaxLength = 32767
        Me.T_IDMoutput.MultiLine = False
        Me.T_IDMoutput.Name = "T_IDMoutput"
        Me.T_IDMoutput.ReadOnly = False
        Me.T_IDMoutput.Size = New System.Drawing.Size(343, 25)
        Me.T_IDMoutput.TabIndex = 14
        Me.T_IDMoutput.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.T_IDMoutput.ToolTipButton = ""
        Me.T_IDMoutput.ToolTipTextbox = ""
        Me.T_IDMoutput.UnFilledButtonImage = My.Resources.Resources.folder16
        Me.T_IDMoutput.UseSystemPasswordChar = False
        Me.T_IDMoutput.WaterMarkColor = System.Drawing.Color.Gray
        Me.T_IDMoutput.WaterMarkText = "Internet Download Manager Output Directory..."
        '
        'GroupBoxWithTitle1
        '
        Me.GroupBoxWithTitle1.BackColor = System.Drawing.Color.White
        Me.GroupBoxWithTitle1.Controls.Add(Me.Num_LimitResults)
        Me.GroupBoxWithTitle1.Controls.Add(Me.Label7)
        Me.GroupBoxWithTitle1.Controls.Add(Me.Label1)
        Me.GroupBoxWithTitle1.Controls.Add(Me.CB_fontsNam)
        Me.GroupBoxWithTitle1.Controls.Add(Me.CB_fontsSze)
        Me.GroupBoxWithTitle1.GroupboxBorderColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.GroupBoxWithTitle1.Location = New System.Drawing.Point(13, 12)
        Me.GroupBoxWithTitle1.MinimumSize = New System.Drawing.Size(136, 50)
        Me.GroupBoxWithTitle1.Name = "GroupBoxWithTitle1"
        Me.GroupBoxWithTitle1.Padding = New System.Windows.Forms.Padding(5, 28, 5, 5)
        Me.GroupBoxWithTitle1.Size = New System.Drawing.Size(343, 115)
        Me.GroupBoxWithTitle1.TabIndex = 7
        Me.GroupBoxWithTitle1.Text = "File/Folder Treeview"
        Me.GroupBoxWithTitle1.TitleboxBackgroundColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.GroupBoxWithTitle1.TitleboxBorderColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.GroupBoxWithTitle1.TitleForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.GroupBoxWithTitle1.TitleTextAlignment = System.Drawing.StringAlignment.Center
        Me.GroupBoxWithTitle1.TitleTextFont = New System.Drawing.Font("Tahoma", 9.0!)
        '
        'Num_LimitResults
        '
        Me.Num_LimitResults.BallBorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Num_LimitResults.BallDownColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.Num_LimitResults.BallUpColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.Num_LimitResults.BarColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.Num_LimitResults.FilledTrackColour = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.Num_LimitResults.FilledTrackLineColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.Num_LimitResults.JumpToMouse = True
        Me.Num_LimitResults.Location = New System.Drawing.Point(101, 68)
        Me.Num_LimitResults.Maximum = 1000
        Me.Num_LimitResults.Minimum = 100
        Me.Num_LimitResults.MinimumSize = New System.Drawing.Size(37, 22)
        Me.Num_LimitResults.Name = "Num_LimitResults"
        Me.Num_LimitResults.ShowFilledTrackLine = True
        Me.Num_LimitResults.Size = New System.Drawing.Size(228, 40)
        Me.Num_LimitResults.TabIndex = 15
        Me.Num_LimitResults.Value = 100
        Me.Num_LimitResults.ValueColor = System.Drawing.Color.FromArgb(CType(CType(180, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(180, Byte), Integer))
        Me.Num_LimitResults.ValueDivison = DeQmaTechThemeBase.TrackBar.FlatTrackBar.ValueDivisor.By1
        Me.Num_LimitResults.ValueShowString = True
        Me.Num_LimitResults.ValueToSet = 100.0!
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(124, Byte), Integer), CType(CType(133, Byte), Integer), CType(CType(142, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(8, 92)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(91, 15)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Limit Results to:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(124, Byte), Integer), CType(CType(133, Byte), Integer), CType(CType(142, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(4, 41)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(91, 15)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Table Font/Size:"
        '
        'CB_fontsNam
        '
        Me.CB_fontsNam.BackColor = System.Drawing.Color.FromArgb(CType(CType(41, Byte), Integer), CType(CType(26, Byte), Integer), CType(CType(42, Byte), Integer))
        Me.CB_fontsNam.BaseBackgroundColor = System.Drawing.Color.FromArgb(CType(CType(41, Byte), Integer), CType(CType(26, Byte), Integer), CType(CType(42, Byte), Integer))
        Me.CB_fontsNam.BaseColor = System.Drawing.Color.White
        Me.CB_fontsNam.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CB_fontsNam.DropDownHeight = 100
        Me.CB_fontsNam.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_fontsNam.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.CB_fontsNam.FormattingEnabled = True
        Me.CB_fontsNam.IntegralHeight = False
        Me.CB_fontsNam.LinesColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.CB_fontsNam.Location = New System.Drawing.Point(101, 32)
        Me.CB_fontsNam.Name = "CB_fontsNam"
        Me.CB_fontsNam.Size = New System.Drawing.Size(168, 30)
        Me.CB_fontsNam.TabIndex = 3
        Me.CB_fontsNam.TextColor = System.Drawing.Color.Gray
        '
        'CB_fontsSze
        '
        Me.CB_fontsSze.BackColor = System.Drawing.Color.FromArgb(CType(CType(41, Byte), Integer), CType(CType(26, Byte), Integer), CType(CType(42, Byte), Integer))
        Me.CB_fontsSze.BaseBackgroundColor = System.Drawing.Color.FromArgb(CType(CType(41, Byte), Integer), CType(CType(26, Byte), Integer), CType(CType(42, Byte), Integer))
        Me.CB_fontsSze.BaseColor = System.Drawing.Color.White
        Me.CB_fontsSze.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CB_fontsSze.DropDownHeight = 100
        Me.CB_fontsSze.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_fontsSze.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.CB_fontsSze.FormattingEnabled = True
        Me.CB_fontsSze.IntegralHeight = False
        Me.CB_fontsSze.Items.AddRange(New Object() {"8", "10", "12"})
        Me.CB_fontsSze.LinesColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.CB_fontsSze.Location = New System.Drawing.Point(275, 32)
        Me.CB_fontsSze.Name = "CB_fontsSze"
        Me.CB_fontsSze.Size = New System.Drawing.Size(54, 30)
        Me.CB_fontsSze.TabIndex = 4
        Me.CB_fontsSze.TextColor = System.Drawing.Color.Gray
        '
        'CB_UploadingFilesByDragDrop
        '
        Me.CB_UploadingFilesByDragDrop.BackColor = System.Drawing.Color.White
        Me.CB_UploadingFilesByDragDrop.CheckboxBackgroundColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.CB_UploadingFilesByDragDrop.CheckboxBoardColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.CB_UploadingFilesByDragDrop.Checked = False
        Me.CB_UploadingFilesByDragDrop.CheckImage = resources.GetString("CB_UploadingFilesByDragDrop.CheckImage")
        Me.CB_UploadingFilesByDragDrop.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CB_UploadingFilesByDragDrop.EnabledCalc = True
        Me.CB_UploadingFilesByDragDrop.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CB_UploadingFilesByDragDrop.ForeColor = System.Drawing.Color.Gray
        Me.CB_UploadingFilesByDragDrop.Location = New System.Drawing.Point(21, 205)
        Me.CB_UploadingFilesByDragDrop.Name = "CB_UploadingFilesByDragDrop"
        Me.CB_UploadingFilesByDragDrop.Size = New System.Drawing.Size(219, 18)
        Me.CB_UploadingFilesByDragDrop.TabIndex = 6
        Me.CB_UploadingFilesByDragDrop.Text = "Allow uploading files by DragDrop"
        Me.CB_UploadingFilesByDragDrop.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(124, Byte), Integer), CType(CType(133, Byte), Integer), CType(CType(142, Byte), Integer))
        Me.CB_UploadingFilesByDragDrop.unEnabledCheckboxBackgroundColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.CB_UploadingFilesByDragDrop.unEnabledCheckboxBoardColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.CB_UploadingFilesByDragDrop.unEnabledCheckImage = resources.GetString("CB_UploadingFilesByDragDrop.unEnabledCheckImage")
        Me.CB_UploadingFilesByDragDrop.unEnabledTextForeColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(211, Byte), Integer), CType(CType(215, Byte), Integer))
        '
        'GroupBoxWithTitle2
        '
        Me.GroupBoxWithTitle2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBoxWithTitle2.Controls.Add(Me.LThumbnailOpacityVal)
        Me.GroupBoxWithTitle2.Controls.Add(Me.Tbr_ThumbnailOpacity)
        Me.GroupBoxWithTitle2.Controls.Add(Me.CBx_thumbnail)
        Me.GroupBoxWithTitle2.GroupboxBorderColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.GroupBoxWithTitle2.Location = New System.Drawing.Point(13, 133)
        Me.GroupBoxWithTitle2.MinimumSize = New System.Drawing.Size(136, 50)
        Me.GroupBoxWithTitle2.Name = "GroupBoxWithTitle2"
        Me.GroupBoxWithTitle2.Padding = New System.Windows.Forms.Padding(5, 28, 5, 5)
        Me.GroupBoxWithTitle2.Size = New System.Drawing.Size(343, 59)
        Me.GroupBoxWithTitle2.TabIndex = 8
        Me.GroupBoxWithTitle2.Text = "Thumbnail"
        Me.GroupBoxWithTitle2.TitleboxBackgroundColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.GroupBoxWithTitle2.TitleboxBorderColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.GroupBoxWithTitle2.TitleForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.GroupBoxWithTitle2.TitleTextAlignment = System.Drawing.StringAlignment.Center
        Me.GroupBoxWithTitle2.TitleTextFont = New System.Drawing.Font("Tahoma", 9.0!)
        '
        'LThumbnailOpacityVal
        '
        Me.LThumbnailOpacityVal.AutoSize = True
        Me.LThumbnailOpacityVal.ForeColor = System.Drawing.Color.Gray
        Me.LThumbnailOpacityVal.Location = New System.Drawing.Point(317, 31)
        Me.LThumbnailOpacityVal.Name = "LThumbnailOpacityVal"
        Me.LThumbnailOpacityVal.Size = New System.Drawing.Size(13, 13)
        Me.LThumbnailOpacityVal.TabIndex = 10
        Me.LThumbnailOpacityVal.Text = "3"
        '
        'CBx_thumbnail
        '
        Me.CBx_thumbnail.BackColor = System.Drawing.Color.White
        Me.CBx_thumbnail.CheckboxBackgroundColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.CBx_thumbnail.CheckboxBoardColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.CBx_thumbnail.Checked = False
        Me.CBx_thumbnail.CheckImage = resources.GetString("CBx_thumbnail.CheckImage")
        Me.CBx_thumbnail.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CBx_thumbnail.EnabledCalc = True
        Me.CBx_thumbnail.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CBx_thumbnail.ForeColor = System.Drawing.Color.Gray
        Me.CBx_thumbnail.Location = New System.Drawing.Point(8, 31)
        Me.CBx_thumbnail.Name = "CBx_thumbnail"
        Me.CBx_thumbnail.Size = New System.Drawing.Size(145, 18)
        Me.CBx_thumbnail.TabIndex = 5
        Me.CBx_thumbnail.Text = "Show image thumbnail"
        Me.CBx_thumbnail.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(124, Byte), Integer), CType(CType(133, Byte), Integer), CType(CType(142, Byte), Integer))
        Me.CBx_thumbnail.unEnabledCheckboxBackgroundColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.CBx_thumbnail.unEnabledCheckboxBoardColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.CBx_thumbnail.unEnabledCheckImage = resources.GetString("CBx_thumbnail.unEnabledCheckImage")
        Me.CBx_thumbnail.unEnabledTextForeColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(211, Byte), Integer), CType(CType(215, Byte), Integer))
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.Color.White
        Me.TabPage4.Controls.Add(Me.GroupBoxWithTitle3)
        Me.TabPage4.Location = New System.Drawing.Point(4, 25)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(368, 437)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "RemoteUpload"
        '
        'GroupBoxWithTitle3
        '
        Me.GroupBoxWithTitle3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBoxWithTitle3.Controls.Add(Me.L_UploadMagnet_Register)
        Me.GroupBoxWithTitle3.Controls.Add(Me.ProgressIndicator1)
        Me.GroupBoxWithTitle3.Controls.Add(Me.T_UploadMagnet_apikey)
        Me.GroupBoxWithTitle3.Controls.Add(Me.T_UploadMagnet_user)
        Me.GroupBoxWithTitle3.Controls.Add(Me.B_UploadMagnet_login)
        Me.GroupBoxWithTitle3.Controls.Add(Me.Label11)
        Me.GroupBoxWithTitle3.Controls.Add(Me.T_UploadMagnet_pass)
        Me.GroupBoxWithTitle3.Controls.Add(Me.Label10)
        Me.GroupBoxWithTitle3.GroupboxBorderColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.GroupBoxWithTitle3.Location = New System.Drawing.Point(6, 14)
        Me.GroupBoxWithTitle3.MinimumSize = New System.Drawing.Size(136, 50)
        Me.GroupBoxWithTitle3.Name = "GroupBoxWithTitle3"
        Me.GroupBoxWithTitle3.Padding = New System.Windows.Forms.Padding(5, 28, 5, 5)
        Me.GroupBoxWithTitle3.Size = New System.Drawing.Size(356, 189)
        Me.GroupBoxWithTitle3.TabIndex = 19
        Me.GroupBoxWithTitle3.Text = "UploadMagnet - Mediafire Remote Upload"
        Me.GroupBoxWithTitle3.TitleboxBackgroundColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.GroupBoxWithTitle3.TitleboxBorderColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.GroupBoxWithTitle3.TitleForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.GroupBoxWithTitle3.TitleTextAlignment = System.Drawing.StringAlignment.Center
        Me.GroupBoxWithTitle3.TitleTextFont = New System.Drawing.Font("Tahoma", 9.0!)
        '
        'L_UploadMagnet_Register
        '
        Me.L_UploadMagnet_Register.AutoSize = True
        Me.L_UploadMagnet_Register.Cursor = System.Windows.Forms.Cursors.Hand
        Me.L_UploadMagnet_Register.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(97, Byte), Integer), CType(CType(213, Byte), Integer))
        Me.L_UploadMagnet_Register.Image = My.Resources.Resources.log_login_16
        Me.L_UploadMagnet_Register.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.L_UploadMagnet_Register.Location = New System.Drawing.Point(8, 171)
        Me.L_UploadMagnet_Register.Name = "L_UploadMagnet_Register"
        Me.L_UploadMagnet_Register.Size = New System.Drawing.Size(65, 13)
        Me.L_UploadMagnet_Register.TabIndex = 151
        Me.L_UploadMagnet_Register.Text = "      Register"
        '
        'ProgressIndicator1
        '
        Me.ProgressIndicator1.BackColor = System.Drawing.Color.White
        Me.ProgressIndicator1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(205, Byte), Integer), CType(CType(114, Byte), Integer))
        Me.ProgressIndicator1.CircleColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.ProgressIndicator1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ProgressIndicator1.Location = New System.Drawing.Point(316, 150)
        Me.ProgressIndicator1.Name = "ProgressIndicator1"
        Me.ProgressIndicator1.Percentage = 0!
        Me.ProgressIndicator1.Size = New System.Drawing.Size(35, 35)
        Me.ProgressIndicator1.TabIndex = 150
        '
        'T_UploadMagnet_apikey
        '
        Me.T_UploadMagnet_apikey.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.T_UploadMagnet_apikey.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.T_UploadMagnet_apikey.Location = New System.Drawing.Point(93, 104)
        Me.T_UploadMagnet_apikey.Name = "T_UploadMagnet_apikey"
        Me.T_UploadMagnet_apikey.Size = New System.Drawing.Size(239, 13)
        Me.T_UploadMagnet_apikey.TabIndex = 81
        '
        'T_UploadMagnet_user
        '
        Me.T_UploadMagnet_user.EnabledCalc = True
        Me.T_UploadMagnet_user.FocusedBoardColor = System.Drawing.Color.FromArgb(CType(CType(120, Byte), Integer), CType(CType(183, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.T_UploadMagnet_user.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.T_UploadMagnet_user.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(97, Byte), Integer), CType(CType(213, Byte), Integer))
        Me.T_UploadMagnet_user.Location = New System.Drawing.Point(93, 45)
        Me.T_UploadMagnet_user.MaxLength = 32767
        Me.T_UploadMagnet_user.MultiLine = False
        Me.T_UploadMagnet_user.Name = "T_UploadMagnet_user"
        Me.T_UploadMagnet_user.ReadOnly = False
        Me.T_UploadMagnet_user.Size = New System.Drawing.Size(239, 25)
        Me.T_UploadMagnet_user.TabIndex = 9
        Me.T_UploadMagnet_user.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.T_UploadMagnet_user.ToolTipTextbox = "TextBoxtoolTip"
        Me.T_UploadMagnet_user.unEnabledBoardColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.T_UploadMagnet_user.unEnabledTextForeColor = System.Drawing.Color.FromArgb(CType(CType(124, Byte), Integer), CType(CType(133, Byte), Integer), CType(CType(142, Byte), Integer))
        Me.T_UploadMagnet_user.unFocusedBoardColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.T_UploadMagnet_user.UseSystemPasswordChar = False
        Me.T_UploadMagnet_user.WaterMarkColor = System.Drawing.Color.Gray
        Me.T_UploadMagnet_user.WaterMarkText = ""
        '
        'B_UploadMagnet_login
        '
        Me.B_UploadMagnet_login.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.B_UploadMagnet_login.Cursor = System.Windows.Forms.Cursors.Hand
        Me.B_UploadMagnet_login.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.B_UploadMagnet_login.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(18, Byte), Integer), CType(CType(188, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.B_UploadMagnet_login.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.B_UploadMagnet_login.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.B_UploadMagnet_login.ForeColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(139, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.B_UploadMagnet_login.Location = New System.Drawing.Point(152, 144)
        Me.B_UploadMagnet_login.Name = "B_UploadMagnet_login"
        Me.B_UploadMagnet_login.Size = New System.Drawing.Size(91, 26)
        Me.B_UploadMagnet_login.TabIndex = 80
        Me.B_UploadMagnet_login.Text = "Login"
        Me.B_UploadMagnet_login.UseVisualStyleBackColor = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(124, Byte), Integer), CType(CType(133, Byte), Integer), CType(CType(142, Byte), Integer))
        Me.Label11.Location = New System.Drawing.Point(26, 48)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(63, 15)
        Me.Label11.TabIndex = 10
        Me.Label11.Text = "Username:"
        '
        'T_UploadMagnet_pass
        '
        Me.T_UploadMagnet_pass.EnabledCalc = True
        Me.T_UploadMagnet_pass.FocusedBoardColor = System.Drawing.Color.FromArgb(CType(CType(120, Byte), Integer), CType(CType(183, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.T_UploadMagnet_pass.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.T_UploadMagnet_pass.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(97, Byte), Integer), CType(CType(213, Byte), Integer))
        Me.T_UploadMagnet_pass.Location = New System.Drawing.Point(93, 76)
        Me.T_UploadMagnet_pass.MaxLength = 32767
        Me.T_UploadMagnet_pass.MultiLine = False
        Me.T_UploadMagnet_pass.Name = "T_UploadMagnet_pass"
        Me.T_UploadMagnet_pass.ReadOnly = False
        Me.T_UploadMagnet_pass.Size = New System.Drawing.Size(239, 25)
        Me.T_UploadMagnet_pass.TabIndex = 12
        Me.T_UploadMagnet_pass.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.T_UploadMagnet_pass.ToolTipTextbox = "TextBoxtoolTip"
        Me.T_UploadMagnet_pass.unEnabledBoardColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.T_UploadMagnet_pass.unEnabledTextForeColor = System.Drawing.Color.FromArgb(CType(CType(124, Byte), Integer), CType(CType(133, Byte), Integer), CType(CType(142, Byte), Integer))
        Me.T_UploadMagnet_pass.unFocusedBoardColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.T_UploadMagnet_pass.UseSystemPasswordChar = False
        Me.T_UploadMagnet_pass.WaterMarkColor = System.Drawing.Color.Gray
        Me.T_UploadMagnet_pass.WaterMarkText = ""
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(124, Byte), Integer), CType(CType(133, Byte), Integer), CType(CType(142, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(24, 80)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(60, 15)
        Me.Label10.TabIndex = 11
        Me.Label10.Text = "Password:"
        '
        '_opations
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(380, 497)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.P_TITLE)
        Me.Controls.Add(Me.P_d)
        Me.Controls.Add(Me.P_u)
        Me.Controls.Add(Me.P_r)
        Me.Controls.Add(Me.P_l)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "_opations"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "_opations"
        Me.P_TITLE.ResumeLayout(False)
        Me.P_TITLE.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.GroupBoxWithTitle4.ResumeLayout(False)
        Me.P_Proxy.ResumeLayout(False)
        Me.GroupBoxWithTitle1.ResumeLayout(False)
        Me.GroupBoxWithTitle1.PerformLayout()
        Me.GroupBoxWithTitle2.ResumeLayout(False)
        Me.GroupBoxWithTitle2.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.GroupBoxWithTitle3.ResumeLayout(False)
        Me.GroupBoxWithTitle3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents P_TITLE As Panel
    Friend WithEvents L_apptitle As Label
    Friend WithEvents P_t As Panel
    Friend WithEvents P_d As Panel
    Friend WithEvents P_u As Panel
    Friend WithEvents P_r As Panel
    Friend WithEvents P_l As Panel
    Friend WithEvents CB_fontsNam As LinesCombobox
    Friend WithEvents CB_fontsSze As LinesCombobox
    Friend WithEvents Label1 As Label
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents CBx_thumbnail As RoundFlatCheckbox
    Friend WithEvents CB_UploadingFilesByDragDrop As RoundFlatCheckbox
    Friend WithEvents GroupBoxWithTitle1 As GroupBoxWithTitle
    Friend WithEvents GroupBoxWithTitle2 As GroupBoxWithTitle
    Friend WithEvents LThumbnailOpacityVal As Label
    Friend WithEvents Tbr_ThumbnailOpacity As ColoredTrackbar
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents CloseBtn1 As CloseBtn
    Friend WithEvents T_DownloadingUploadingTimeout As GoogleMDTextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Num_LimitResults As FlatTrackBar
    Friend WithEvents T_IDMoutput As TextboxButton
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents TabPage4 As TabPage
    Friend WithEvents GroupBoxWithTitle3 As GroupBoxWithTitle
    Friend WithEvents T_UploadMagnet_apikey As Label
    Friend WithEvents T_UploadMagnet_user As RoundedTextbox
    Friend WithEvents B_UploadMagnet_login As Button
    Friend WithEvents Label11 As Label
    Friend WithEvents T_UploadMagnet_pass As RoundedTextbox
    Friend WithEvents Label10 As Label
    Friend WithEvents ProgressIndicator1 As ProgressIndicator
    Friend WithEvents L_UploadMagnet_Register As Label
    Friend WithEvents GroupBoxWithTitle4 As GroupBoxWithTitle
    Friend WithEvents P_Proxy As Panel
    Friend WithEvents T_ProxyPort As RoundedTextbox
    Friend WithEvents T_ProxyPassword As RoundedTextbox
    Friend WithEvents T_ProxyUsername As RoundedTextbox
    Friend WithEvents T_ProxyIP As RoundedTextbox
    Friend WithEvents CB_SetProxy As ascCheckBox
End Class
