<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class _Files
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
        Me.L_apptitle = New System.Windows.Forms.Label()
        Me.P_t = New System.Windows.Forms.Panel()
        Me.Button_close = New System.Windows.Forms.Button()
        Me.P_TITLE = New System.Windows.Forms.Panel()
        Me.P_d = New System.Windows.Forms.Panel()
        Me.P_u = New System.Windows.Forms.Panel()
        Me.P_r = New System.Windows.Forms.Panel()
        Me.P_l = New System.Windows.Forms.Panel()
        Me.TreeviewFilesAdv1 = New DevComponents.AdvTree.AdvTree()
        Me.NodeConnector1 = New DevComponents.AdvTree.NodeConnector()
        Me.ElementStyle1 = New DevComponents.DotNetBar.ElementStyle()
        Me.B_OK = New MediaFire_Explorer.GlassButton()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.TSCBox_Types = New System.Windows.Forms.ToolStripComboBox()
        Me.LoadMoreButton1 = New System.Windows.Forms.ToolStripButton()
        Me.B_Start = New System.Windows.Forms.ToolStripButton()
        Me.P_TITLE.SuspendLayout()
        CType(Me.TreeviewFilesAdv1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'L_apptitle
        '
        Me.L_apptitle.AutoSize = True
        Me.L_apptitle.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.L_apptitle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(243, Byte), Integer))
        Me.L_apptitle.Location = New System.Drawing.Point(10, 4)
        Me.L_apptitle.Name = "L_apptitle"
        Me.L_apptitle.Size = New System.Drawing.Size(40, 19)
        Me.L_apptitle.TabIndex = 2
        Me.L_apptitle.Text = "Files"
        '
        'P_t
        '
        Me.P_t.BackColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.P_t.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.P_t.Location = New System.Drawing.Point(0, 26)
        Me.P_t.Name = "P_t"
        Me.P_t.Size = New System.Drawing.Size(529, 1)
        Me.P_t.TabIndex = 12
        '
        'Button_close
        '
        Me.Button_close.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_close.BackColor = System.Drawing.Color.White
        Me.Button_close.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Button_close.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_close.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button_close.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.Button_close.FlatAppearance.BorderSize = 0
        Me.Button_close.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(207, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.Button_close.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(231, Byte), Integer), CType(CType(76, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.Button_close.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button_close.Image = My.Resources.Resources.Delete_16
        Me.Button_close.Location = New System.Drawing.Point(479, 0)
        Me.Button_close.Name = "Button_close"
        Me.Button_close.Size = New System.Drawing.Size(52, 26)
        Me.Button_close.TabIndex = 10
        Me.Button_close.UseVisualStyleBackColor = False
        '
        'P_TITLE
        '
        Me.P_TITLE.BackColor = System.Drawing.Color.White
        Me.P_TITLE.Controls.Add(Me.L_apptitle)
        Me.P_TITLE.Controls.Add(Me.P_t)
        Me.P_TITLE.Controls.Add(Me.Button_close)
        Me.P_TITLE.Dock = System.Windows.Forms.DockStyle.Top
        Me.P_TITLE.Location = New System.Drawing.Point(2, 2)
        Me.P_TITLE.Name = "P_TITLE"
        Me.P_TITLE.Size = New System.Drawing.Size(529, 27)
        Me.P_TITLE.TabIndex = 84
        '
        'P_d
        '
        Me.P_d.BackColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.P_d.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.P_d.Location = New System.Drawing.Point(2, 527)
        Me.P_d.Name = "P_d"
        Me.P_d.Size = New System.Drawing.Size(529, 2)
        Me.P_d.TabIndex = 83
        '
        'P_u
        '
        Me.P_u.BackColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.P_u.Dock = System.Windows.Forms.DockStyle.Top
        Me.P_u.Location = New System.Drawing.Point(2, 0)
        Me.P_u.Name = "P_u"
        Me.P_u.Size = New System.Drawing.Size(529, 2)
        Me.P_u.TabIndex = 82
        '
        'P_r
        '
        Me.P_r.BackColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.P_r.Dock = System.Windows.Forms.DockStyle.Right
        Me.P_r.Location = New System.Drawing.Point(531, 0)
        Me.P_r.Name = "P_r"
        Me.P_r.Size = New System.Drawing.Size(2, 529)
        Me.P_r.TabIndex = 81
        '
        'P_l
        '
        Me.P_l.BackColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.P_l.Dock = System.Windows.Forms.DockStyle.Left
        Me.P_l.Location = New System.Drawing.Point(0, 0)
        Me.P_l.Name = "P_l"
        Me.P_l.Size = New System.Drawing.Size(2, 529)
        Me.P_l.TabIndex = 80
        '
        'TreeviewFilesAdv1
        '
        Me.TreeviewFilesAdv1.AccessibleRole = System.Windows.Forms.AccessibleRole.Outline
        Me.TreeviewFilesAdv1.AllowExternalDrop = False
        Me.TreeviewFilesAdv1.BackColor = System.Drawing.SystemColors.Window
        '
        '
        '
        Me.TreeviewFilesAdv1.BackgroundStyle.Class = "TreeBorderKey"
        Me.TreeviewFilesAdv1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TreeviewFilesAdv1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TreeviewFilesAdv1.DragDropEnabled = False
        Me.TreeviewFilesAdv1.Location = New System.Drawing.Point(2, 57)
        Me.TreeviewFilesAdv1.Name = "TreeviewFilesAdv1"
        Me.TreeviewFilesAdv1.NodesConnector = Me.NodeConnector1
        Me.TreeviewFilesAdv1.NodeStyle = Me.ElementStyle1
        Me.TreeviewFilesAdv1.PathSeparator = ";"
        Me.TreeviewFilesAdv1.Size = New System.Drawing.Size(529, 447)
        Me.TreeviewFilesAdv1.Styles.Add(Me.ElementStyle1)
        Me.TreeviewFilesAdv1.TabIndex = 85
        Me.TreeviewFilesAdv1.Text = "AdvTree1"
        '
        'NodeConnector1
        '
        Me.NodeConnector1.LineColor = System.Drawing.SystemColors.ControlText
        '
        'ElementStyle1
        '
        Me.ElementStyle1.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ElementStyle1.Name = "ElementStyle1"
        Me.ElementStyle1.TextColor = System.Drawing.SystemColors.ControlText
        '
        'B_OK
        '
        Me.B_OK.BackColor = System.Drawing.Color.White
        Me.B_OK.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.B_OK.Enabled = False
        Me.B_OK.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(97, Byte), Integer), CType(CType(213, Byte), Integer))
        Me.B_OK.GlowColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.B_OK.InnerBorderColor = System.Drawing.Color.Silver
        Me.B_OK.Location = New System.Drawing.Point(2, 504)
        Me.B_OK.Name = "B_OK"
        Me.B_OK.Size = New System.Drawing.Size(529, 23)
        Me.B_OK.TabIndex = 139
        Me.B_OK.Text = "OK"
        Me.B_OK.UnEnabledForeColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(254, Byte), Integer))
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSCBox_Types, Me.LoadMoreButton1, Me.B_Start})
        Me.ToolStrip1.Location = New System.Drawing.Point(2, 29)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(529, 25)
        Me.ToolStrip1.TabIndex = 140
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'TSCBox_Types
        '
        Me.TSCBox_Types.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TSCBox_Types.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TSCBox_Types.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TSCBox_Types.Name = "TSCBox_Types"
        Me.TSCBox_Types.Size = New System.Drawing.Size(121, 25)
        '
        'LoadMoreButton1
        '
        Me.LoadMoreButton1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.LoadMoreButton1.Enabled = False
        Me.LoadMoreButton1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(97, Byte), Integer), CType(CType(213, Byte), Integer))
        Me.LoadMoreButton1.Image = My.Resources.Resources.pulldown_16
        Me.LoadMoreButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.LoadMoreButton1.Name = "LoadMoreButton1"
        Me.LoadMoreButton1.Size = New System.Drawing.Size(124, 22)
        Me.LoadMoreButton1.Text = "Load More Results"
        '
        'B_Start
        '
        Me.B_Start.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(97, Byte), Integer), CType(CType(213, Byte), Integer))
        Me.B_Start.Image = My.Resources.Resources.forwardbutton_16
        Me.B_Start.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.B_Start.Name = "B_Start"
        Me.B_Start.Size = New System.Drawing.Size(65, 22)
        Me.B_Start.Text = "Browes"
        Me.B_Start.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        '
        '_Files
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(533, 529)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.TreeviewFilesAdv1)
        Me.Controls.Add(Me.B_OK)
        Me.Controls.Add(Me.P_TITLE)
        Me.Controls.Add(Me.P_d)
        Me.Controls.Add(Me.P_u)
        Me.Controls.Add(Me.P_r)
        Me.Controls.Add(Me.P_l)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "_Files"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Files"
        Me.P_TITLE.ResumeLayout(False)
        Me.P_TITLE.PerformLayout()
        CType(Me.TreeviewFilesAdv1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents L_apptitle As Label
    Friend WithEvents P_t As Panel
    Friend WithEvents Button_close As Button
    Friend WithEvents P_TITLE As Panel
    Friend WithEvents P_d As Panel
    Friend WithEvents P_u As Panel
    Friend WithEvents P_r As Panel
    Friend WithEvents P_l As Panel
    Friend WithEvents NodeConnector1 As DevComponents.AdvTree.NodeConnector
    Friend WithEvents ElementStyle1 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents B_OK As GlassButton
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents TSCBox_Types As ToolStripComboBox
    Friend WithEvents LoadMoreButton1 As ToolStripButton
    Friend WithEvents B_Start As ToolStripButton
    Public WithEvents TreeviewFilesAdv1 As DevComponents.AdvTree.AdvTree
End Class
