<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class _AddUrls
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(_AddUrls))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CB_Shorten = New System.Windows.Forms.CheckBox()
        Me.B_Start = New System.Windows.Forms.Button()
        Me.T_UrlsLines = New System.Windows.Forms.TextBox()
        Me.L_apptitle = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'CB_Shorten
        '
        Me.CB_Shorten.AutoSize = True
        Me.CB_Shorten.Checked = True
        Me.CB_Shorten.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CB_Shorten.Location = New System.Drawing.Point(3, 121)
        Me.CB_Shorten.Name = "CB_Shorten"
        Me.CB_Shorten.Size = New System.Drawing.Size(83, 20)
        Me.CB_Shorten.TabIndex = 17
        Me.CB_Shorten.Text = "Shorten?"
        Me.CB_Shorten.UseVisualStyleBackColor = True
        '
        'B_Start
        '
        Me.B_Start.Location = New System.Drawing.Point(92, 118)
        Me.B_Start.Name = "B_Start"
        Me.B_Start.Size = New System.Drawing.Size(75, 23)
        Me.B_Start.TabIndex = 18
        Me.B_Start.Text = "Start"
        Me.B_Start.UseVisualStyleBackColor = True
        '
        'T_UrlsLines
        '
        Me.T_UrlsLines.Dock = System.Windows.Forms.DockStyle.Fill
        Me.T_UrlsLines.Location = New System.Drawing.Point(0, 0)
        Me.T_UrlsLines.Multiline = True
        Me.T_UrlsLines.Name = "T_UrlsLines"
        Me.T_UrlsLines.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.T_UrlsLines.Size = New System.Drawing.Size(365, 142)
        Me.T_UrlsLines.TabIndex = 19
        '
        'L_apptitle
        '
        Me.L_apptitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.L_apptitle.Name = "L_apptitle"
        Me.L_apptitle.Size = New System.Drawing.Size(365, 20)
        Me.L_apptitle.TabIndex = 20
        '
        '_AddUrls
        '
        Me.AllowDrop = True
        Me.ClientSize = New System.Drawing.Size(365, 142)
        Me.Controls.Add(Me.CB_Shorten)
        Me.Controls.Add(Me.B_Start)
        Me.Controls.Add(Me.T_UrlsLines)
        Me.Controls.Add(Me.L_apptitle)
        Me.DoubleBuffered = True
        Me.Icon = Global.MediaFire_Explorer.My.Resources.Resources.Add_Urls
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(365, 142)
        Me.Name = "_AddUrls"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Add Urls"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents CB_Shorten As CheckBox
    Friend WithEvents B_Start As Button
    Friend WithEvents T_UrlsLines As TextBox
    Friend WithEvents L_apptitle As Label
End Class
