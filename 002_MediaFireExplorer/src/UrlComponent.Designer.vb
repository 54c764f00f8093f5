<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UrlComponent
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
        Me.T_fileurl = New MediaFire_Explorer.TextboxButton()
        Me.T_filename = New MediaFire_Explorer.RoundedTextbox()
        Me.SuspendLayout()
        '
        'T_fileurl
        '
        Me.T_fileurl.ButtonBorderColor = System.Drawing.Color.Green
        Me.T_fileurl.ButtonBorderSize = 0
        Me.T_fileurl.FilledButtonImage = My.Resources.Resources.copytoclipboard_16
        Me.T_fileurl.UnFilledButtonImage = My.Resources.Resources.copytoclipboard_16
        Me.T_fileurl.HoverButtonImage = My.Resources.Resources.copytoclipboard_16
        Me.T_fileurl.ButtonMouseDownBackColor = System.Drawing.Color.Gainsboro
        Me.T_fileurl.ButtonMouseOverBackColor = System.Drawing.Color.WhiteSmoke
        Me.T_fileurl.ButtonVisible = True
        Me.T_fileurl.Enabled = False
        Me.T_fileurl.EnabledCalc = True
        Me.T_fileurl.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.T_fileurl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.T_fileurl.Location = New System.Drawing.Point(139, 1)
        Me.T_fileurl.MaxLength = 32767
        Me.T_fileurl.MultiLine = False
        Me.T_fileurl.Name = "T_fileurl"
        Me.T_fileurl.ReadOnly = False
        Me.T_fileurl.Size = New System.Drawing.Size(165, 29)
        Me.T_fileurl.TabIndex = 1
        Me.T_fileurl.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.T_fileurl.ToolTipButton = ""
        Me.T_fileurl.ToolTipTextbox = ""
        Me.T_fileurl.UseSystemPasswordChar = False
        Me.T_fileurl.WaterMarkColor = System.Drawing.Color.LightGray
        Me.T_fileurl.WaterMarkText = "Url..."
        '
        'T_filename
        '
        Me.T_filename.EnabledCalc = True
        Me.T_filename.FocusedBoardColor = System.Drawing.Color.FromArgb(CType(CType(120, Byte), Integer), CType(CType(183, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.T_filename.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.T_filename.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.T_filename.Location = New System.Drawing.Point(3, 1)
        Me.T_filename.MaxLength = 32767
        Me.T_filename.MultiLine = False
        Me.T_filename.Name = "T_filename"
        Me.T_filename.ReadOnly = False
        Me.T_filename.Size = New System.Drawing.Size(130, 29)
        Me.T_filename.TabIndex = 0
        Me.T_filename.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.T_filename.unEnabledBoardColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.T_filename.unEnabledTextForeColor = System.Drawing.Color.FromArgb(CType(CType(124, Byte), Integer), CType(CType(133, Byte), Integer), CType(CType(142, Byte), Integer))
        Me.T_filename.unFocusedBoardColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.T_filename.UseSystemPasswordChar = False
        '
        'UrlComponent
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.T_fileurl)
        Me.Controls.Add(Me.T_filename)
        Me.Name = "UrlComponent"
        Me.Size = New System.Drawing.Size(307, 30)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents T_filename As RoundedTextbox
    Friend WithEvents T_fileurl As TextboxButton

End Class
