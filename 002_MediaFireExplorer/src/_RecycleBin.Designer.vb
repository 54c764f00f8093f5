<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class _RecycleBin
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(_RecycleBin))
        Me.L_apptitle = New System.Windows.Forms.Label()
        Me.P_t = New System.Windows.Forms.Panel()
        Me.P_TITLE = New System.Windows.Forms.Panel()
        Me.P_d = New System.Windows.Forms.Panel()
        Me.P_u = New System.Windows.Forms.Panel()
        Me.P_r = New System.Windows.Forms.Panel()
        Me.P_l = New System.Windows.Forms.Panel()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Col_Name = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_Size = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_Type = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.B_loadMore = New System.Windows.Forms.ToolStripButton()
        Me.T_foldersCount = New System.Windows.Forms.ToolStripButton()
        Me.T_filesCount = New System.Windows.Forms.ToolStripButton()
        Me.B_EmptyRecycle = New System.Windows.Forms.ToolStripButton()
        Me.DataGridViewImageColumn1 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.Col_PermanentlyDelete = New System.Windows.Forms.DataGridViewImageColumn()
        Me.RoundedPanelColoredBorder1 = New MediaFire_Explorer.RoundedPanelColoredBorder()
        Me.ProgressIndicator1 = New MediaFire_Explorer.ProgressIndicator()
        Me.B_Show = New System.Windows.Forms.Button()
        Me.Toggle_FileFolder = New MediaFire_Explorer.ToggleSwitch()
        Me.CloseBtn1 = New MediaFire_Explorer.CloseBtn()
        Me.P_TITLE.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.RoundedPanelColoredBorder1.SuspendLayout()
        Me.SuspendLayout()
        '
        'L_apptitle
        '
        Me.L_apptitle.AutoSize = True
        Me.L_apptitle.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.L_apptitle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(243, Byte), Integer))
        Me.L_apptitle.Location = New System.Drawing.Point(10, 4)
        Me.L_apptitle.Name = "L_apptitle"
        Me.L_apptitle.Size = New System.Drawing.Size(88, 19)
        Me.L_apptitle.TabIndex = 2
        Me.L_apptitle.Text = "Recycle Bin"
        '
        'P_t
        '
        Me.P_t.BackColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.P_t.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.P_t.Location = New System.Drawing.Point(0, 26)
        Me.P_t.Name = "P_t"
        Me.P_t.Size = New System.Drawing.Size(504, 1)
        Me.P_t.TabIndex = 12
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
        Me.P_TITLE.Size = New System.Drawing.Size(504, 27)
        Me.P_TITLE.TabIndex = 93
        '
        'P_d
        '
        Me.P_d.BackColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.P_d.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.P_d.Location = New System.Drawing.Point(2, 369)
        Me.P_d.Name = "P_d"
        Me.P_d.Size = New System.Drawing.Size(504, 2)
        Me.P_d.TabIndex = 92
        '
        'P_u
        '
        Me.P_u.BackColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.P_u.Dock = System.Windows.Forms.DockStyle.Top
        Me.P_u.Location = New System.Drawing.Point(2, 0)
        Me.P_u.Name = "P_u"
        Me.P_u.Size = New System.Drawing.Size(504, 2)
        Me.P_u.TabIndex = 91
        '
        'P_r
        '
        Me.P_r.BackColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.P_r.Dock = System.Windows.Forms.DockStyle.Right
        Me.P_r.Location = New System.Drawing.Point(506, 0)
        Me.P_r.Name = "P_r"
        Me.P_r.Size = New System.Drawing.Size(2, 371)
        Me.P_r.TabIndex = 90
        '
        'P_l
        '
        Me.P_l.BackColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.P_l.Dock = System.Windows.Forms.DockStyle.Left
        Me.P_l.Location = New System.Drawing.Point(0, 0)
        Me.P_l.Name = "P_l"
        Me.P_l.Size = New System.Drawing.Size(2, 371)
        Me.P_l.TabIndex = 89
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridView1.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Sunken
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(252, Byte), Integer))
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(245, Byte), Integer))
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Col_Name, Me.Col_Size, Me.Col_Type, Me.Col_ID, Me.Col_PermanentlyDelete})
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.DataGridView1.EnableHeadersVisualStyles = False
        Me.DataGridView1.GridColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.DataGridView1.Location = New System.Drawing.Point(2, 107)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(504, 262)
        Me.DataGridView1.TabIndex = 96
        '
        'Col_Name
        '
        Me.Col_Name.HeaderText = "Name"
        Me.Col_Name.Name = "Col_Name"
        Me.Col_Name.ReadOnly = True
        Me.Col_Name.Width = 200
        '
        'Col_Size
        '
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Gray
        Me.Col_Size.DefaultCellStyle = DataGridViewCellStyle2
        Me.Col_Size.HeaderText = "Size"
        Me.Col_Size.Name = "Col_Size"
        '
        'Col_Type
        '
        Me.Col_Type.HeaderText = "Type"
        Me.Col_Type.Name = "Col_Type"
        Me.Col_Type.ReadOnly = True
        '
        'Col_ID
        '
        Me.Col_ID.HeaderText = "ID"
        Me.Col_ID.Name = "Col_ID"
        Me.Col_ID.Width = 65
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.B_loadMore, Me.T_filesCount, Me.T_foldersCount, Me.B_EmptyRecycle})
        Me.ToolStrip1.Location = New System.Drawing.Point(2, 29)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(504, 25)
        Me.ToolStrip1.TabIndex = 97
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'B_loadMore
        '
        Me.B_loadMore.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.B_loadMore.Enabled = False
        Me.B_loadMore.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(97, Byte), Integer), CType(CType(213, Byte), Integer))
        Me.B_loadMore.Image = My.Resources.Resources.doubledown_16
        Me.B_loadMore.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.B_loadMore.Name = "B_loadMore"
        Me.B_loadMore.Size = New System.Drawing.Size(119, 22)
        Me.B_loadMore.Text = "Continue loading"
        '
        'T_foldersCount
        '
        Me.T_foldersCount.Enabled = False
        Me.T_foldersCount.Image = My.Resources.Resources.folder_16
        Me.T_foldersCount.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.T_foldersCount.Name = "T_foldersCount"
        Me.T_foldersCount.Size = New System.Drawing.Size(32, 22)
        Me.T_foldersCount.Text = "-"
        '
        'T_filesCount
        '
        Me.T_filesCount.Enabled = False
        Me.T_filesCount.Image = My.Resources.Resources.file_16
        Me.T_filesCount.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.T_filesCount.Name = "T_filesCount"
        Me.T_filesCount.Size = New System.Drawing.Size(32, 22)
        Me.T_filesCount.Text = "-"
        '
        'B_EmptyRecycle
        '
        Me.B_EmptyRecycle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(97, Byte), Integer), CType(CType(213, Byte), Integer))
        Me.B_EmptyRecycle.Image = My.Resources.Resources.deletebin_16
        Me.B_EmptyRecycle.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.B_EmptyRecycle.Name = "B_EmptyRecycle"
        Me.B_EmptyRecycle.Size = New System.Drawing.Size(104, 22)
        Me.B_EmptyRecycle.Text = "Empty Recycle"
        '
        'DataGridViewImageColumn1
        '
        Me.DataGridViewImageColumn1.HeaderText = "X"
        Me.DataGridViewImageColumn1.Image = My.Resources.Resources.deletelink_16
        Me.DataGridViewImageColumn1.Name = "DataGridViewImageColumn1"
        Me.DataGridViewImageColumn1.ReadOnly = True
        Me.DataGridViewImageColumn1.ToolTipText = "Permanently Delete"
        Me.DataGridViewImageColumn1.Width = 20
        '
        'Col_PermanentlyDelete
        '
        Me.Col_PermanentlyDelete.HeaderText = "X"
        Me.Col_PermanentlyDelete.Image = My.Resources.Resources.deletelink_16
        Me.Col_PermanentlyDelete.Name = "Col_PermanentlyDelete"
        Me.Col_PermanentlyDelete.ReadOnly = True
        Me.Col_PermanentlyDelete.ToolTipText = "Permanently Delete"
        Me.Col_PermanentlyDelete.Width = 20
        '
        'RoundedPanelColoredBorder1
        '
        Me.RoundedPanelColoredBorder1.BackColor = System.Drawing.Color.White
        Me.RoundedPanelColoredBorder1.BorderColor = System.Drawing.Color.Silver
        Me.RoundedPanelColoredBorder1.Controls.Add(Me.ProgressIndicator1)
        Me.RoundedPanelColoredBorder1.Controls.Add(Me.B_Show)
        Me.RoundedPanelColoredBorder1.Controls.Add(Me.Toggle_FileFolder)
        Me.RoundedPanelColoredBorder1.Location = New System.Drawing.Point(5, 57)
        Me.RoundedPanelColoredBorder1.Name = "RoundedPanelColoredBorder1"
        Me.RoundedPanelColoredBorder1.Size = New System.Drawing.Size(171, 44)
        Me.RoundedPanelColoredBorder1.TabIndex = 94
        Me.RoundedPanelColoredBorder1.Text = "RoundedPanelColoredBorder1"
        '
        'ProgressIndicator1
        '
        Me.ProgressIndicator1.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.ProgressIndicator1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(205, Byte), Integer), CType(CType(114, Byte), Integer))
        Me.ProgressIndicator1.CircleColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.ProgressIndicator1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ProgressIndicator1.Location = New System.Drawing.Point(131, 9)
        Me.ProgressIndicator1.Name = "ProgressIndicator1"
        Me.ProgressIndicator1.Percentage = 0!
        Me.ProgressIndicator1.Size = New System.Drawing.Size(24, 24)
        Me.ProgressIndicator1.TabIndex = 149
        Me.ProgressIndicator1.Text = "ProgressIndicator1"
        '
        'B_Show
        '
        Me.B_Show.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.B_Show.Cursor = System.Windows.Forms.Cursors.Hand
        Me.B_Show.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.B_Show.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(18, Byte), Integer), CType(CType(188, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.B_Show.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.B_Show.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.B_Show.ForeColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(139, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.B_Show.Location = New System.Drawing.Point(95, 9)
        Me.B_Show.Name = "B_Show"
        Me.B_Show.Size = New System.Drawing.Size(61, 26)
        Me.B_Show.TabIndex = 148
        Me.B_Show.Text = "Start"
        Me.B_Show.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.B_Show.UseVisualStyleBackColor = False
        '
        'Toggle_FileFolder
        '
        Me.Toggle_FileFolder.AnimationInterval = 10
        Me.Toggle_FileFolder.AnimationStep = 5
        Me.Toggle_FileFolder.ButtonImage = Nothing
        Me.Toggle_FileFolder.Location = New System.Drawing.Point(15, 13)
        Me.Toggle_FileFolder.Name = "Toggle_FileFolder"
        Me.Toggle_FileFolder.OffButtonImage = Nothing
        Me.Toggle_FileFolder.OffFont = New System.Drawing.Font("Tahoma", 8.0!)
        Me.Toggle_FileFolder.OffForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.Toggle_FileFolder.OffSideImage = Nothing
        Me.Toggle_FileFolder.OffText = "Files"
        Me.Toggle_FileFolder.OnButtonImage = Nothing
        Me.Toggle_FileFolder.OnFont = New System.Drawing.Font("Tahoma", 8.0!)
        Me.Toggle_FileFolder.OnForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.Toggle_FileFolder.OnSideImage = Nothing
        Me.Toggle_FileFolder.OnText = "Folders"
        Me.Toggle_FileFolder.Size = New System.Drawing.Size(70, 19)
        Me.Toggle_FileFolder.Style = CType(2, DeQmaTechThemeBase.Toggle.ToggleSwitch.ToggleSwitchStyle)
        Me.Toggle_FileFolder.TabIndex = 147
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
        Me.CloseBtn1.Location = New System.Drawing.Point(454, 0)
        Me.CloseBtn1.MaximumSize = New System.Drawing.Size(52, 26)
        Me.CloseBtn1.MinimumSize = New System.Drawing.Size(52, 26)
        Me.CloseBtn1.Name = "CloseBtn1"
        Me.CloseBtn1.Size = New System.Drawing.Size(52, 26)
        Me.CloseBtn1.TabIndex = 10
        Me.CloseBtn1.TabStop = False
        Me.CloseBtn1.UseVisualStyleBackColor = False
        '
        '_RecycleBin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(508, 371)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.RoundedPanelColoredBorder1)
        Me.Controls.Add(Me.P_TITLE)
        Me.Controls.Add(Me.P_d)
        Me.Controls.Add(Me.P_u)
        Me.Controls.Add(Me.P_r)
        Me.Controls.Add(Me.P_l)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "_RecycleBin"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "_RoomSelect"
        Me.TopMost = True
        Me.P_TITLE.ResumeLayout(False)
        Me.P_TITLE.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.RoundedPanelColoredBorder1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents L_apptitle As Label
    Friend WithEvents P_t As Panel
    Friend WithEvents P_TITLE As Panel
    Friend WithEvents CloseBtn1 As CloseBtn
    Friend WithEvents P_d As Panel
    Friend WithEvents P_u As Panel
    Friend WithEvents P_r As Panel
    Friend WithEvents P_l As Panel
    Friend WithEvents RoundedPanelColoredBorder1 As RoundedPanelColoredBorder
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents DataGridViewImageColumn1 As DataGridViewImageColumn
    Friend WithEvents B_Show As Button
    Friend WithEvents T_foldersCount As ToolStripButton
    Friend WithEvents T_filesCount As ToolStripButton
    Friend WithEvents B_EmptyRecycle As ToolStripButton
End Class
