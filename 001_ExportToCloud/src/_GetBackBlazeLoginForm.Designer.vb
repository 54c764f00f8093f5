<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class _GetBackBlazeLoginForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(_GetBackBlazeLoginForm))
        Me.L_apptitle = New System.Windows.Forms.Label()
        Me.P_t = New System.Windows.Forms.Panel()
        Me.Button_close = New System.Windows.Forms.Button()
        Me.P_TITLE = New System.Windows.Forms.Panel()
        Me.P_d = New System.Windows.Forms.Panel()
        Me.P_u = New System.Windows.Forms.Panel()
        Me.P_r = New System.Windows.Forms.Panel()
        Me.P_l = New System.Windows.Forms.Panel()
        Me.B_browseFolders = New System.Windows.Forms.Button()
        Me.CoB_Buckets = New System.Windows.Forms.ComboBox()
        Me.T_pass = New System.Windows.Forms.TextBox()
        Me.T_user = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.B_ShowBuckets = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.P_TITLE.SuspendLayout()
        Me.SuspendLayout()
        '
        'L_apptitle
        '
        Me.L_apptitle.AutoSize = True
        Me.L_apptitle.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.L_apptitle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(243, Byte), Integer))
        Me.L_apptitle.Location = New System.Drawing.Point(10, 4)
        Me.L_apptitle.Name = "L_apptitle"
        Me.L_apptitle.Size = New System.Drawing.Size(116, 19)
        Me.L_apptitle.TabIndex = 2
        Me.L_apptitle.Text = "BackBlazeLogin"
        '
        'P_t
        '
        Me.P_t.BackColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.P_t.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.P_t.Location = New System.Drawing.Point(0, 26)
        Me.P_t.Name = "P_t"
        Me.P_t.Size = New System.Drawing.Size(288, 1)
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
        Me.Button_close.Image = Global.ExportToCloud.My.Resources.Resources.Delete_16
        Me.Button_close.Location = New System.Drawing.Point(243, 0)
        Me.Button_close.Name = "Button_close"
        Me.Button_close.Size = New System.Drawing.Size(47, 26)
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
        Me.P_TITLE.Size = New System.Drawing.Size(288, 27)
        Me.P_TITLE.TabIndex = 84
        '
        'P_d
        '
        Me.P_d.BackColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.P_d.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.P_d.Location = New System.Drawing.Point(2, 249)
        Me.P_d.Name = "P_d"
        Me.P_d.Size = New System.Drawing.Size(288, 2)
        Me.P_d.TabIndex = 83
        '
        'P_u
        '
        Me.P_u.BackColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.P_u.Dock = System.Windows.Forms.DockStyle.Top
        Me.P_u.Location = New System.Drawing.Point(2, 0)
        Me.P_u.Name = "P_u"
        Me.P_u.Size = New System.Drawing.Size(288, 2)
        Me.P_u.TabIndex = 82
        '
        'P_r
        '
        Me.P_r.BackColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.P_r.Dock = System.Windows.Forms.DockStyle.Right
        Me.P_r.Location = New System.Drawing.Point(290, 0)
        Me.P_r.Name = "P_r"
        Me.P_r.Size = New System.Drawing.Size(2, 251)
        Me.P_r.TabIndex = 81
        '
        'P_l
        '
        Me.P_l.BackColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.P_l.Dock = System.Windows.Forms.DockStyle.Left
        Me.P_l.Location = New System.Drawing.Point(0, 0)
        Me.P_l.Name = "P_l"
        Me.P_l.Size = New System.Drawing.Size(2, 251)
        Me.P_l.TabIndex = 80
        '
        'B_browseFolders
        '
        Me.B_browseFolders.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.B_browseFolders.Cursor = System.Windows.Forms.Cursors.Hand
        Me.B_browseFolders.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.B_browseFolders.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.B_browseFolders.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(18, Byte), Integer), CType(CType(188, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.B_browseFolders.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.B_browseFolders.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.B_browseFolders.ForeColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(139, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.B_browseFolders.Location = New System.Drawing.Point(96, 199)
        Me.B_browseFolders.Name = "B_browseFolders"
        Me.B_browseFolders.Size = New System.Drawing.Size(91, 26)
        Me.B_browseFolders.TabIndex = 100
        Me.B_browseFolders.Text = "OK"
        Me.B_browseFolders.UseVisualStyleBackColor = False
        '
        'CoB_Buckets
        '
        Me.CoB_Buckets.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CoB_Buckets.Enabled = False
        Me.CoB_Buckets.FormattingEnabled = True
        Me.CoB_Buckets.Location = New System.Drawing.Point(37, 144)
        Me.CoB_Buckets.Name = "CoB_Buckets"
        Me.CoB_Buckets.Size = New System.Drawing.Size(123, 21)
        Me.CoB_Buckets.TabIndex = 99
        '
        'T_pass
        '
        Me.T_pass.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(97, Byte), Integer), CType(CType(213, Byte), Integer))
        Me.T_pass.Location = New System.Drawing.Point(37, 101)
        Me.T_pass.Name = "T_pass"
        Me.T_pass.Size = New System.Drawing.Size(237, 20)
        Me.T_pass.TabIndex = 98
        '
        'T_user
        '
        Me.T_user.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(97, Byte), Integer), CType(CType(213, Byte), Integer))
        Me.T_user.Location = New System.Drawing.Point(37, 62)
        Me.T_user.Name = "T_user"
        Me.T_user.Size = New System.Drawing.Size(237, 20)
        Me.T_user.TabIndex = 97
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(142, Byte), Integer), CType(CType(187, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(13, 85)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(81, 13)
        Me.Label4.TabIndex = 96
        Me.Label4.Text = "ApplicationKey:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(142, Byte), Integer), CType(CType(187, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(13, 46)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(191, 13)
        Me.Label5.TabIndex = 95
        Me.Label5.Text = "KeyID / ApplicationKeyID / AccountID:"
        '
        'B_ShowBuckets
        '
        Me.B_ShowBuckets.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.B_ShowBuckets.Cursor = System.Windows.Forms.Cursors.Hand
        Me.B_ShowBuckets.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.B_ShowBuckets.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(18, Byte), Integer), CType(CType(188, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.B_ShowBuckets.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.B_ShowBuckets.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.B_ShowBuckets.ForeColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(139, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.B_ShowBuckets.Location = New System.Drawing.Point(166, 143)
        Me.B_ShowBuckets.Name = "B_ShowBuckets"
        Me.B_ShowBuckets.Size = New System.Drawing.Size(108, 26)
        Me.B_ShowBuckets.TabIndex = 94
        Me.B_ShowBuckets.Text = "Show Buckets"
        Me.B_ShowBuckets.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(142, Byte), Integer), CType(CType(187, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(14, 127)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 13)
        Me.Label1.TabIndex = 93
        Me.Label1.Text = "Buckets:"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LinkLabel1.LinkColor = System.Drawing.Color.Gray
        Me.LinkLabel1.Location = New System.Drawing.Point(2, 236)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(222, 13)
        Me.LinkLabel1.TabIndex = 101
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "https://secure.backblaze.com/app_keys.htm"
        '
        '_GetBackBlazeLoginForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(292, 251)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.B_browseFolders)
        Me.Controls.Add(Me.CoB_Buckets)
        Me.Controls.Add(Me.T_pass)
        Me.Controls.Add(Me.T_user)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.B_ShowBuckets)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.P_TITLE)
        Me.Controls.Add(Me.P_d)
        Me.Controls.Add(Me.P_u)
        Me.Controls.Add(Me.P_r)
        Me.Controls.Add(Me.P_l)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "_GetBackBlazeLoginForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "_GetBackBlazeLoginForm"
        Me.P_TITLE.ResumeLayout(False)
        Me.P_TITLE.PerformLayout()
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
    Friend WithEvents B_browseFolders As Button
    Friend WithEvents CoB_Buckets As ComboBox
    Friend WithEvents T_pass As TextBox
    Friend WithEvents T_user As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents B_ShowBuckets As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents LinkLabel1 As LinkLabel
End Class
