<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class _UploadBasket
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.L_apptitle = New System.Windows.Forms.Label()
        Me.P_t = New System.Windows.Forms.Panel()
        Me.P_TITLE = New System.Windows.Forms.Panel()
        Me.Button_close = New System.Windows.Forms.Button()
        Me.P_d = New System.Windows.Forms.Panel()
        Me.P_u = New System.Windows.Forms.Panel()
        Me.P_r = New System.Windows.Forms.Panel()
        Me.P_l = New System.Windows.Forms.Panel()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.RoundedPanelColoredBorder1 = New DeQmaTechThemeBase.Panel.RoundedPanelColoredBorder()
        Me.B_SetDesFoldr = New DeQmaTechThemeBase.Button.FlashingButton()
        Me.B_clearBasket = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.P_TITLE.SuspendLayout()
        Me.RoundedPanelColoredBorder1.SuspendLayout()
        Me.SuspendLayout()
        '
        'L_apptitle
        '
        Me.L_apptitle.AutoSize = True
        Me.L_apptitle.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.L_apptitle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(243, Byte), Integer))
        Me.L_apptitle.Location = New System.Drawing.Point(4, 4)
        Me.L_apptitle.Name = "L_apptitle"
        Me.L_apptitle.Size = New System.Drawing.Size(107, 19)
        Me.L_apptitle.TabIndex = 2
        Me.L_apptitle.Text = "DragAndDrop"
        '
        'P_t
        '
        Me.P_t.BackColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.P_t.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.P_t.Location = New System.Drawing.Point(0, 26)
        Me.P_t.Name = "P_t"
        Me.P_t.Size = New System.Drawing.Size(174, 1)
        Me.P_t.TabIndex = 12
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
        Me.P_TITLE.Size = New System.Drawing.Size(174, 27)
        Me.P_TITLE.TabIndex = 93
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
        Me.Button_close.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(47, Byte), Integer))
        Me.Button_close.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.Button_close.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button_close.Image = My.Resources.Resources.Delete_16
        Me.Button_close.Location = New System.Drawing.Point(148, 0)
        Me.Button_close.Name = "Button_close"
        Me.Button_close.Size = New System.Drawing.Size(25, 26)
        Me.Button_close.TabIndex = 10
        Me.Button_close.UseVisualStyleBackColor = False
        '
        'P_d
        '
        Me.P_d.BackColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.P_d.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.P_d.Location = New System.Drawing.Point(2, 260)
        Me.P_d.Name = "P_d"
        Me.P_d.Size = New System.Drawing.Size(174, 2)
        Me.P_d.TabIndex = 92
        '
        'P_u
        '
        Me.P_u.BackColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.P_u.Dock = System.Windows.Forms.DockStyle.Top
        Me.P_u.Location = New System.Drawing.Point(2, 0)
        Me.P_u.Name = "P_u"
        Me.P_u.Size = New System.Drawing.Size(174, 2)
        Me.P_u.TabIndex = 91
        '
        'P_r
        '
        Me.P_r.BackColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.P_r.Dock = System.Windows.Forms.DockStyle.Right
        Me.P_r.Location = New System.Drawing.Point(176, 0)
        Me.P_r.Name = "P_r"
        Me.P_r.Size = New System.Drawing.Size(2, 262)
        Me.P_r.TabIndex = 90
        '
        'P_l
        '
        Me.P_l.BackColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.P_l.Dock = System.Windows.Forms.DockStyle.Left
        Me.P_l.Location = New System.Drawing.Point(0, 0)
        Me.P_l.Name = "P_l"
        Me.P_l.Size = New System.Drawing.Size(2, 262)
        Me.P_l.TabIndex = 89
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AllowDrop = True
        Me.FlowLayoutPanel1.AutoScroll = True
        Me.FlowLayoutPanel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(2, 50)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(174, 210)
        Me.FlowLayoutPanel1.TabIndex = 94
        '
        'RoundedPanelColoredBorder1
        '
        Me.RoundedPanelColoredBorder1.BackColor = System.Drawing.Color.Transparent
        Me.RoundedPanelColoredBorder1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.RoundedPanelColoredBorder1.Controls.Add(Me.B_SetDesFoldr)
        Me.RoundedPanelColoredBorder1.Controls.Add(Me.B_clearBasket)
        Me.RoundedPanelColoredBorder1.Dock = System.Windows.Forms.DockStyle.Top
        Me.RoundedPanelColoredBorder1.Location = New System.Drawing.Point(2, 29)
        Me.RoundedPanelColoredBorder1.Name = "RoundedPanelColoredBorder1"
        Me.RoundedPanelColoredBorder1.Size = New System.Drawing.Size(174, 21)
        Me.RoundedPanelColoredBorder1.TabIndex = 95
        Me.RoundedPanelColoredBorder1.Text = "RoundedPanelColoredBorder1"
        '
        'B_SetDesFoldr
        '
        Me.B_SetDesFoldr.BackColor = System.Drawing.Color.White
        Me.B_SetDesFoldr.BackgroundImage = My.Resources.Resources.folder16
        Me.B_SetDesFoldr.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.B_SetDesFoldr.Cursor = System.Windows.Forms.Cursors.Hand
        Me.B_SetDesFoldr.FlasherButtonColorOff = System.Drawing.Color.White
        Me.B_SetDesFoldr.FlasherButtonColorOn = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(47, Byte), Integer))
        Me.B_SetDesFoldr.FlatAppearance.BorderSize = 0
        Me.B_SetDesFoldr.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(205, Byte), Integer), CType(CType(114, Byte), Integer))
        Me.B_SetDesFoldr.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.B_SetDesFoldr.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.B_SetDesFoldr.Location = New System.Drawing.Point(8, 3)
        Me.B_SetDesFoldr.Name = "B_SetDesFoldr"
        Me.B_SetDesFoldr.Size = New System.Drawing.Size(16, 16)
        Me.B_SetDesFoldr.TabIndex = 13
        Me.B_SetDesFoldr.TabStop = False
        Me.ToolTip1.SetToolTip(Me.B_SetDesFoldr, "Set destination upload folder")
        Me.B_SetDesFoldr.UseVisualStyleBackColor = False
        '
        'B_clearBasket
        '
        Me.B_clearBasket.BackColor = System.Drawing.Color.White
        Me.B_clearBasket.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.B_clearBasket.Cursor = System.Windows.Forms.Cursors.Hand
        Me.B_clearBasket.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.B_clearBasket.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.B_clearBasket.FlatAppearance.BorderSize = 0
        Me.B_clearBasket.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(205, Byte), Integer), CType(CType(114, Byte), Integer))
        Me.B_clearBasket.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.B_clearBasket.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.B_clearBasket.Image = My.Resources.Resources.clear_shoppingCart_16
        Me.B_clearBasket.Location = New System.Drawing.Point(29, 2)
        Me.B_clearBasket.Name = "B_clearBasket"
        Me.B_clearBasket.Size = New System.Drawing.Size(16, 16)
        Me.B_clearBasket.TabIndex = 14
        Me.ToolTip1.SetToolTip(Me.B_clearBasket, "Clear uploading cart")
        Me.B_clearBasket.UseVisualStyleBackColor = False
        '
        '_UploadBasket
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(178, 262)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.RoundedPanelColoredBorder1)
        Me.Controls.Add(Me.P_TITLE)
        Me.Controls.Add(Me.P_d)
        Me.Controls.Add(Me.P_u)
        Me.Controls.Add(Me.P_r)
        Me.Controls.Add(Me.P_l)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "_UploadBasket"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "_UploadBasket"
        Me.P_TITLE.ResumeLayout(False)
        Me.P_TITLE.PerformLayout()
        Me.RoundedPanelColoredBorder1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents L_apptitle As Label
    Friend WithEvents P_t As Panel
    Friend WithEvents Button_close As Button
    Friend WithEvents P_TITLE As Panel
    Friend WithEvents P_d As Panel
    Friend WithEvents P_u As Panel
    Friend WithEvents P_r As Panel
    Friend WithEvents P_l As Panel
    Friend WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Friend WithEvents B_SetDesFoldr As DeQmaTechThemeBase.Button.FlashingButton
    Friend WithEvents B_clearBasket As Button
    Friend WithEvents RoundedPanelColoredBorder1 As DeQmaTechThemeBase.Panel.RoundedPanelColoredBorder
    Friend WithEvents ToolTip1 As ToolTip
End Class
