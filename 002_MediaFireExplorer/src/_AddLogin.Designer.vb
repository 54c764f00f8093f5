<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class _AddLogin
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
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.T_password = New MediaFire_Explorer.GoogleMDTextBox()
        Me.T_username = New MediaFire_Explorer.GoogleMDTextBox()
        Me.B_ok = New MediaFire_Explorer.GlassButton()
        Me.L_Status = New System.Windows.Forms.Label()
        Me.PleaseWaitControl1 = New DevComponents.DotNetBar.Controls.CircularProgress()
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
        Me.L_apptitle.Size = New System.Drawing.Size(100, 19)
        Me.L_apptitle.TabIndex = 2
        Me.L_apptitle.Text = "Add Account"
        '
        'P_t
        '
        Me.P_t.BackColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.P_t.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.P_t.Location = New System.Drawing.Point(0, 26)
        Me.P_t.Name = "P_t"
        Me.P_t.Size = New System.Drawing.Size(277, 1)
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
        Me.Button_close.Location = New System.Drawing.Point(227, 0)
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
        Me.P_TITLE.Size = New System.Drawing.Size(277, 27)
        Me.P_TITLE.TabIndex = 84
        '
        'P_d
        '
        Me.P_d.BackColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.P_d.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.P_d.Location = New System.Drawing.Point(2, 137)
        Me.P_d.Name = "P_d"
        Me.P_d.Size = New System.Drawing.Size(277, 2)
        Me.P_d.TabIndex = 83
        '
        'P_u
        '
        Me.P_u.BackColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.P_u.Dock = System.Windows.Forms.DockStyle.Top
        Me.P_u.Location = New System.Drawing.Point(2, 0)
        Me.P_u.Name = "P_u"
        Me.P_u.Size = New System.Drawing.Size(277, 2)
        Me.P_u.TabIndex = 82
        '
        'P_r
        '
        Me.P_r.BackColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.P_r.Dock = System.Windows.Forms.DockStyle.Right
        Me.P_r.Location = New System.Drawing.Point(279, 0)
        Me.P_r.Name = "P_r"
        Me.P_r.Size = New System.Drawing.Size(2, 139)
        Me.P_r.TabIndex = 81
        '
        'P_l
        '
        Me.P_l.BackColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.P_l.Dock = System.Windows.Forms.DockStyle.Left
        Me.P_l.Location = New System.Drawing.Point(0, 0)
        Me.P_l.Name = "P_l"
        Me.P_l.Size = New System.Drawing.Size(2, 139)
        Me.P_l.TabIndex = 80
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(24, 70)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(57, 13)
        Me.Label4.TabIndex = 88
        Me.Label4.Text = "Password:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(24, 38)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(59, 13)
        Me.Label5.TabIndex = 87
        Me.Label5.Text = "Username:"
        '
        'T_password
        '
        Me.T_password.FocusedColor = "#508ef5"
        Me.T_password.FontColor = "#999999"
        Me.T_password.IsEnabled = True
        Me.T_password.Location = New System.Drawing.Point(88, 66)
        Me.T_password.MaxLength = 32767
        Me.T_password.Multiline = False
        Me.T_password.Name = "T_password"
        Me.T_password.ReadOnly = False
        Me.T_password.Size = New System.Drawing.Size(174, 24)
        Me.T_password.TabIndex = 90
        Me.T_password.TextAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.T_password.UseSystemPasswordChar = False
        '
        'T_username
        '
        Me.T_username.FocusedColor = "#508ef5"
        Me.T_username.FontColor = "#999999"
        Me.T_username.IsEnabled = True
        Me.T_username.Location = New System.Drawing.Point(88, 36)
        Me.T_username.MaxLength = 32767
        Me.T_username.Multiline = False
        Me.T_username.Name = "T_username"
        Me.T_username.ReadOnly = False
        Me.T_username.Size = New System.Drawing.Size(174, 24)
        Me.T_username.TabIndex = 89
        Me.T_username.TextAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.T_username.UseSystemPasswordChar = False
        '
        'B_ok
        '
        Me.B_ok.BackColor = System.Drawing.Color.White
        Me.B_ok.Cursor = System.Windows.Forms.Cursors.Hand
        Me.B_ok.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.B_ok.GlowColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.B_ok.InnerBorderColor = System.Drawing.Color.Gainsboro
        Me.B_ok.Location = New System.Drawing.Point(119, 99)
        Me.B_ok.Name = "B_ok"
        Me.B_ok.Size = New System.Drawing.Size(97, 28)
        Me.B_ok.TabIndex = 91
        Me.B_ok.Text = "OK"
        Me.B_ok.UnEnabledForeColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(254, Byte), Integer))
        '
        'L_Status
        '
        Me.L_Status.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Status.AutoSize = True
        Me.L_Status.ForeColor = System.Drawing.Color.FromArgb(CType(CType(142, Byte), Integer), CType(CType(187, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.L_Status.Location = New System.Drawing.Point(22, 118)
        Me.L_Status.Name = "L_Status"
        Me.L_Status.Size = New System.Drawing.Size(37, 13)
        Me.L_Status.TabIndex = 99
        Me.L_Status.Text = "Idle..."
        '
        'PleaseWaitControl1
        '
        Me.PleaseWaitControl1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.PleaseWaitControl1.Location = New System.Drawing.Point(3, 115)
        Me.PleaseWaitControl1.Name = "PleaseWaitControl1"
        Me.PleaseWaitControl1.ProgressBarType = DevComponents.DotNetBar.eCircularProgressType.Donut
        Me.PleaseWaitControl1.ProgressColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.PleaseWaitControl1.Size = New System.Drawing.Size(20, 20)
        Me.PleaseWaitControl1.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeXP
        Me.PleaseWaitControl1.TabIndex = 100
        '
        '_AddLogin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(281, 139)
        Me.Controls.Add(Me.PleaseWaitControl1)
        Me.Controls.Add(Me.L_Status)
        Me.Controls.Add(Me.B_ok)
        Me.Controls.Add(Me.T_password)
        Me.Controls.Add(Me.T_username)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.P_TITLE)
        Me.Controls.Add(Me.P_d)
        Me.Controls.Add(Me.P_u)
        Me.Controls.Add(Me.P_r)
        Me.Controls.Add(Me.P_l)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "_AddLogin"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Add New Account"
        Me.P_TITLE.ResumeLayout(False)
        Me.P_TITLE.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents L_apptitle As System.Windows.Forms.Label
    Friend WithEvents P_t As System.Windows.Forms.Panel
    Friend WithEvents Button_close As System.Windows.Forms.Button
    Friend WithEvents P_TITLE As System.Windows.Forms.Panel
    Friend WithEvents P_d As System.Windows.Forms.Panel
    Friend WithEvents P_u As System.Windows.Forms.Panel
    Friend WithEvents P_r As System.Windows.Forms.Panel
    Friend WithEvents P_l As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents T_password As GoogleMDTextBox
    Friend WithEvents T_username As GoogleMDTextBox
    Friend WithEvents B_ok As GlassButton
    Friend WithEvents L_Status As System.Windows.Forms.Label
    Friend WithEvents PleaseWaitControl1 As DevComponents.DotNetBar.Controls.CircularProgress
End Class
