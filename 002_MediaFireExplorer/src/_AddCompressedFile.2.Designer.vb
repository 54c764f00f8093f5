<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class _AddCompressedFile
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(_AddCompressedFile))
        Me.B_GetAllChecked = New System.Windows.Forms.Button()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.L_apptitle = New System.Windows.Forms.Label()
        Me.P_t = New System.Windows.Forms.Panel()
        Me.P_TITLE = New System.Windows.Forms.Panel()
        Me.P_d = New System.Windows.Forms.Panel()
        Me.P_u = New System.Windows.Forms.Panel()
        Me.P_r = New System.Windows.Forms.Panel()
        Me.P_l = New System.Windows.Forms.Panel()
        Me.TreeListView1 = New WinControls.ListView.TreeListView()
        Me.ContainerColumnHeader1 = New WinControls.ListView.ContainerColumnHeader()
        Me.ContainerColumnHeader3 = New WinControls.ListView.ContainerColumnHeader()
        Me.ContainerColumnHeader8 = New WinControls.ListView.ContainerColumnHeader()
        Me.ContainerColumnHeader2 = New WinControls.ListView.ContainerColumnHeader()
        Me.B_ViewArchiveFile = New TextboxButton()
        Me.CloseBtn1 = New CloseBtn()
        Me.P_TITLE.SuspendLayout()
        Me.SuspendLayout()
        '
        'B_GetAllChecked
        '
        Me.B_GetAllChecked.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.B_GetAllChecked.Cursor = System.Windows.Forms.Cursors.Hand
        Me.B_GetAllChecked.Enabled = False
        Me.B_GetAllChecked.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.B_GetAllChecked.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(18, Byte), Integer), CType(CType(188, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.B_GetAllChecked.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.B_GetAllChecked.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.B_GetAllChecked.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.B_GetAllChecked.Location = New System.Drawing.Point(502, 349)
        Me.B_GetAllChecked.Name = "B_GetAllChecked"
        Me.B_GetAllChecked.Size = New System.Drawing.Size(118, 26)
        Me.B_GetAllChecked.TabIndex = 88
        Me.B_GetAllChecked.Text = "Get All Checked"
        Me.B_GetAllChecked.UseVisualStyleBackColor = False
        '
        'StatusLabel
        '
        Me.StatusLabel.AutoSize = True
        Me.StatusLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(142, Byte), Integer), CType(CType(187, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.StatusLabel.Location = New System.Drawing.Point(4, 366)
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.Size = New System.Drawing.Size(42, 13)
        Me.StatusLabel.TabIndex = 85
        Me.StatusLabel.Text = "Status:"
        '
        'L_apptitle
        '
        Me.L_apptitle.AutoSize = True
        Me.L_apptitle.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.L_apptitle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(243, Byte), Integer))
        Me.L_apptitle.Location = New System.Drawing.Point(10, 4)
        Me.L_apptitle.Name = "L_apptitle"
        Me.L_apptitle.Size = New System.Drawing.Size(195, 19)
        Me.L_apptitle.TabIndex = 2
        Me.L_apptitle.Text = "Upload Files From Archive"
        '
        'P_t
        '
        Me.P_t.BackColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.P_t.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.P_t.Location = New System.Drawing.Point(0, 26)
        Me.P_t.Name = "P_t"
        Me.P_t.Size = New System.Drawing.Size(624, 1)
        Me.P_t.TabIndex = 12
        '
        'P_TITLE
        '
        Me.P_TITLE.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.P_TITLE.Controls.Add(Me.CloseBtn1)
        Me.P_TITLE.Controls.Add(Me.L_apptitle)
        Me.P_TITLE.Controls.Add(Me.P_t)
        Me.P_TITLE.Dock = System.Windows.Forms.DockStyle.Top
        Me.P_TITLE.Location = New System.Drawing.Point(2, 2)
        Me.P_TITLE.Name = "P_TITLE"
        Me.P_TITLE.Size = New System.Drawing.Size(624, 27)
        Me.P_TITLE.TabIndex = 93
        '
        'P_d
        '
        Me.P_d.BackColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.P_d.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.P_d.Location = New System.Drawing.Point(2, 381)
        Me.P_d.Name = "P_d"
        Me.P_d.Size = New System.Drawing.Size(624, 2)
        Me.P_d.TabIndex = 92
        '
        'P_u
        '
        Me.P_u.BackColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.P_u.Dock = System.Windows.Forms.DockStyle.Top
        Me.P_u.Location = New System.Drawing.Point(2, 0)
        Me.P_u.Name = "P_u"
        Me.P_u.Size = New System.Drawing.Size(624, 2)
        Me.P_u.TabIndex = 91
        '
        'P_r
        '
        Me.P_r.BackColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.P_r.Dock = System.Windows.Forms.DockStyle.Right
        Me.P_r.Location = New System.Drawing.Point(626, 0)
        Me.P_r.Name = "P_r"
        Me.P_r.Size = New System.Drawing.Size(2, 383)
        Me.P_r.TabIndex = 90
        '
        'P_l
        '
        Me.P_l.BackColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.P_l.Dock = System.Windows.Forms.DockStyle.Left
        Me.P_l.Location = New System.Drawing.Point(0, 0)
        Me.P_l.Name = "P_l"
        Me.P_l.Size = New System.Drawing.Size(2, 383)
        Me.P_l.TabIndex = 89
        '
        'TreeListView1
        '
        Me.TreeListView1.AllowDrop = True
        Me.TreeListView1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.TreeListView1.BorderStyle = WinControls.ListView.Enums.BorderStyleType.None
        Me.TreeListView1.CheckBoxes = True
        Me.TreeListView1.CheckBoxSelection = System.Windows.Forms.ItemActivation.OneClick
        Me.TreeListView1.Columns.AddRange(New WinControls.ListView.ContainerColumnHeader() {Me.ContainerColumnHeader1, Me.ContainerColumnHeader3, Me.ContainerColumnHeader8, Me.ContainerColumnHeader2})
        Me.TreeListView1.ColumnSortColorEnabled = True
        Me.TreeListView1.DefaultImageIndex = -1
        Me.TreeListView1.DefaultSelectedImageIndex = -1
        Me.TreeListView1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TreeListView1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TreeListView1.GridLineColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.TreeListView1.GridLines = WinControls.ListView.ContainerListView.GridLineSelections.Horizontal
        Me.TreeListView1.Location = New System.Drawing.Point(2, 58)
        Me.TreeListView1.MultiSelect = True
        Me.TreeListView1.Name = "TreeListView1"
        Me.TreeListView1.RowHeight = 24
        Me.TreeListView1.Size = New System.Drawing.Size(624, 285)
        Me.TreeListView1.TabIndex = 144
        Me.TreeListView1.TurnoffChildrenChecksIfParentChecked = False
        '
        'ContainerColumnHeader1
        '
        Me.ContainerColumnHeader1.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.ContainerColumnHeader1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(62, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.ContainerColumnHeader1.Text = "Name"
        Me.ContainerColumnHeader1.Width = 220
        '
        'ContainerColumnHeader3
        '
        Me.ContainerColumnHeader3.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.ContainerColumnHeader3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(62, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.ContainerColumnHeader3.Text = "Size"
        Me.ContainerColumnHeader3.Width = 80
        '
        'ContainerColumnHeader8
        '
        Me.ContainerColumnHeader8.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.ContainerColumnHeader8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(62, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.ContainerColumnHeader8.Text = "CreatedDate"
        '
        'ContainerColumnHeader2
        '
        Me.ContainerColumnHeader2.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.ContainerColumnHeader2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(62, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.ContainerColumnHeader2.Text = "UpdatedDate"
        '
        'B_ViewArchiveFile
        '
        Me.B_ViewArchiveFile.AutoCompleteCustomSource = Nothing
        Me.B_ViewArchiveFile.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.B_ViewArchiveFile.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.B_ViewArchiveFile.ButtonBorderColor = System.Drawing.Color.White
        Me.B_ViewArchiveFile.ButtonBorderSize = 0
        Me.B_ViewArchiveFile.ButtonMouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.B_ViewArchiveFile.ButtonMouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.B_ViewArchiveFile.ButtonVisible = True
        Me.B_ViewArchiveFile.Dock = System.Windows.Forms.DockStyle.Top
        Me.B_ViewArchiveFile.FilledButtonImage = My.Resources.Resources.folder16
        Me.B_ViewArchiveFile.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.B_ViewArchiveFile.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(97, Byte), Integer), CType(CType(213, Byte), Integer))
        Me.B_ViewArchiveFile.HoverButtonImage = My.Resources.Resources.folder16
        Me.B_ViewArchiveFile.Location = New System.Drawing.Point(2, 29)
        Me.B_ViewArchiveFile.MaxLength = 32767
        Me.B_ViewArchiveFile.MultiLine = False
        Me.B_ViewArchiveFile.Name = "B_ViewArchiveFile"
        Me.B_ViewArchiveFile.ReadOnly = False
        Me.B_ViewArchiveFile.Size = New System.Drawing.Size(624, 29)
        Me.B_ViewArchiveFile.TabIndex = 94
        Me.B_ViewArchiveFile.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.B_ViewArchiveFile.ToolTipButton = "View Archive File"
        Me.B_ViewArchiveFile.ToolTipTextbox = ""
        Me.B_ViewArchiveFile.UnFilledButtonImage = My.Resources.Resources.folder16
        Me.B_ViewArchiveFile.UseSystemPasswordChar = False
        Me.B_ViewArchiveFile.WaterMarkColor = System.Drawing.Color.Gray
        Me.B_ViewArchiveFile.WaterMarkText = "Archive File Path..."
        '
        'CloseBtn1
        '
        Me.CloseBtn1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseBtn1.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.CloseBtn1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.CloseBtn1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CloseBtn1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CloseBtn1.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.CloseBtn1.FlatAppearance.BorderSize = 0
        Me.CloseBtn1.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(207, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.CloseBtn1.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(231, Byte), Integer), CType(CType(76, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.CloseBtn1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CloseBtn1.Image = CType(resources.GetObject("CloseBtn1.Image"), System.Drawing.Image)
        Me.CloseBtn1.Location = New System.Drawing.Point(574, 0)
        Me.CloseBtn1.MaximumSize = New System.Drawing.Size(52, 26)
        Me.CloseBtn1.MinimumSize = New System.Drawing.Size(52, 26)
        Me.CloseBtn1.Name = "CloseBtn1"
        Me.CloseBtn1.Size = New System.Drawing.Size(52, 26)
        Me.CloseBtn1.TabIndex = 10
        Me.CloseBtn1.TabStop = False
        Me.CloseBtn1.UseVisualStyleBackColor = False
        '
        '_AddCompressedFile
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(628, 383)
        Me.Controls.Add(Me.TreeListView1)
        Me.Controls.Add(Me.B_ViewArchiveFile)
        Me.Controls.Add(Me.B_GetAllChecked)
        Me.Controls.Add(Me.StatusLabel)
        Me.Controls.Add(Me.P_TITLE)
        Me.Controls.Add(Me.P_d)
        Me.Controls.Add(Me.P_u)
        Me.Controls.Add(Me.P_r)
        Me.Controls.Add(Me.P_l)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "explzip1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Upload Files From Archive"
        Me.P_TITLE.ResumeLayout(False)
        Me.P_TITLE.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents B_GetAllChecked As Button
    Friend WithEvents StatusLabel As Label
    Friend WithEvents L_apptitle As Label
    Friend WithEvents P_t As Panel
    Friend WithEvents P_TITLE As Panel
    Friend WithEvents CloseBtn1 As CloseBtn
    Friend WithEvents P_d As Panel
    Friend WithEvents P_u As Panel
    Friend WithEvents P_r As Panel
    Friend WithEvents P_l As Panel
    Friend WithEvents B_ViewArchiveFile As TextboxButton
    Friend WithEvents ContainerColumnHeader1 As WinControls.ListView.ContainerColumnHeader
    Friend WithEvents ContainerColumnHeader3 As WinControls.ListView.ContainerColumnHeader
    Friend WithEvents ContainerColumnHeader8 As WinControls.ListView.ContainerColumnHeader
    Friend WithEvents ContainerColumnHeader2 As WinControls.ListView.ContainerColumnHeader
    Friend WithEvents TreeListView1 As WinControls.ListView.TreeListView
    Private components As System.ComponentModel.IContainer
End Class
