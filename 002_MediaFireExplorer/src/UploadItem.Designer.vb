<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UploadItem
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.L_name = New System.Windows.Forms.Label()
        Me.L_size = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New MediaFire_Explorer.OProgressBar()
        Me.SuspendLayout()
        '
        'L_name
        '
        Me.L_name.AutoSize = True
        Me.L_name.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(97, Byte), Integer), CType(CType(213, Byte), Integer))
        Me.L_name.Location = New System.Drawing.Point(36, 1)
        Me.L_name.Name = "L_name"
        Me.L_name.Size = New System.Drawing.Size(33, 13)
        Me.L_name.TabIndex = 0
        Me.L_name.Text = "name"
        '
        'L_size
        '
        Me.L_size.AutoSize = True
        Me.L_size.ForeColor = System.Drawing.Color.FromArgb(CType(CType(42, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(152, Byte), Integer))
        Me.L_size.Location = New System.Drawing.Point(36, 14)
        Me.L_size.Name = "L_size"
        Me.L_size.Size = New System.Drawing.Size(25, 13)
        Me.L_size.TabIndex = 1
        Me.L_size.Text = "size"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Left
        Me.ProgressBar1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ProgressBar1.Location = New System.Drawing.Point(0, 0)
        Me.ProgressBar1.Maximum = CType(100, Long)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.ProgressCenterColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.ProgressBar1.ProgressInnerBorder = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.ProgressBar1.ProgressOutterBorder = System.Drawing.Color.White
        Me.ProgressBar1.ProgressThicknessColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.ProgressBar1.ProgressValueColor = System.Drawing.Color.FromArgb(CType(CType(42, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(152, Byte), Integer))
        Me.ProgressBar1.Size = New System.Drawing.Size(32, 29)
        Me.ProgressBar1.TabIndex = 2
        Me.ProgressBar1.Text = "OProgressBar1"
        Me.ProgressBar1.Thickness = 5
        Me.ProgressBar1.Value = CType(0, Long)
        '
        'UploadItem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.L_size)
        Me.Controls.Add(Me.L_name)
        Me.Name = "UploadItem"
        Me.Size = New System.Drawing.Size(150, 29)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents L_name As System.Windows.Forms.Label
    Friend WithEvents L_size As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As MediaFire_Explorer.OProgressBar

End Class
