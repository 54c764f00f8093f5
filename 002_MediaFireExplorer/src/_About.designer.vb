<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class _About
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(_About))
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.L_Created = New System.Windows.Forms.Label()
        Me.L_Version = New System.Windows.Forms.Label()
        Me.LinkLabel3 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel4 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel5 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel6 = New System.Windows.Forms.LinkLabel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.LinkLabel7 = New System.Windows.Forms.LinkLabel()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Font = New System.Drawing.Font("Segoe UI", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LinkLabel1.Location = New System.Drawing.Point(71, 95)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(109, 19)
        Me.LinkLabel1.TabIndex = 11
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Sample Author: "
        Me.ToolTip1.SetToolTip(Me.LinkLabel1, "https://code.example/sample-author")
        '
        'LinkLabel2
        '
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.Location = New System.Drawing.Point(183, 95)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(87, 19)
        Me.LinkLabel2.TabIndex = 12
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "MediaFire SDK"
        Me.ToolTip1.SetToolTip(Me.LinkLabel2, "https://code.example/sample-author/MediafireSDK")
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = Global.MediaFire_Explorer.My.Resources.Resources.MediaFireLogo
        Me.PictureBox1.Location = New System.Drawing.Point(204, 8)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(108, 117)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 13
        Me.PictureBox1.TabStop = False
        '
        'L_Created
        '
        Me.L_Created.AutoSize = True
        Me.L_Created.Location = New System.Drawing.Point(12, 12)
        Me.L_Created.Name = "L_Created"
        Me.L_Created.Size = New System.Drawing.Size(112, 19)
        Me.L_Created.TabIndex = 16
        Me.L_Created.Text = "Created by : PrireLor"
        '
        'L_Version
        '
        Me.L_Version.AutoSize = True
        Me.L_Version.Location = New System.Drawing.Point(12, 52)
        Me.L_Version.Name = "L_Version"
        Me.L_Version.Size = New System.Drawing.Size(101, 19)
        Me.L_Version.TabIndex = 17
        Me.L_Version.Text = "Version : 2.0.0.0"
        '
        'LinkLabel3
        '
        Me.LinkLabel3.AutoSize = True
        Me.LinkLabel3.Location = New System.Drawing.Point(12, 135)
        Me.LinkLabel3.Name = "LinkLabel3"
        Me.LinkLabel3.Size = New System.Drawing.Size(145, 19)
        Me.LinkLabel3.TabIndex = 18
        Me.LinkLabel3.TabStop = True
        Me.LinkLabel3.Text = "MAGNET LOADER SDK"
        Me.ToolTip1.SetToolTip(Me.LinkLabel3, "https://code.example/sample-dev/MagnetLoaderSDK")
        '
        'LinkLabel4
        '
        Me.LinkLabel4.AutoSize = True
        Me.LinkLabel4.Location = New System.Drawing.Point(187, 135)
        Me.LinkLabel4.Name = "LinkLabel4"
        Me.LinkLabel4.Size = New System.Drawing.Size(125, 19)
        Me.LinkLabel4.TabIndex = 19
        Me.LinkLabel4.TabStop = True
        Me.LinkLabel4.Text = "PropertygridEx SDK"
        Me.ToolTip1.SetToolTip(Me.LinkLabel4, "https://code.example/sample-coder/PropertyGridEx/")
        '
        'LinkLabel5
        '
        Me.LinkLabel5.AutoSize = True
        Me.LinkLabel5.Location = New System.Drawing.Point(12, 176)
        Me.LinkLabel5.Name = "LinkLabel5"
        Me.LinkLabel5.Size = New System.Drawing.Size(90, 19)
        Me.LinkLabel5.TabIndex = 20
        Me.LinkLabel5.TabStop = True
        Me.LinkLabel5.Text = "ISis SDK's: "
        Me.ToolTip1.SetToolTip(Me.LinkLabel5, "https://github.com/PrireLorTech/ISisSDK")
        '
        'LinkLabel6
        '
        Me.LinkLabel6.AutoSize = True
        Me.LinkLabel6.Location = New System.Drawing.Point(109, 176)
        Me.LinkLabel6.Name = "LinkLabel6"
        Me.LinkLabel6.Size = New System.Drawing.Size(88, 19)
        Me.LinkLabel6.TabIndex = 21
        Me.LinkLabel6.TabStop = True
        Me.LinkLabel6.Text = "ISisTreeView"
        Me.ToolTip1.SetToolTip(Me.LinkLabel6, "https://github.com/PrireLorTech/ISisTreeView")
        '
        'LinkLabel7
        '
        Me.LinkLabel7.AutoSize = True
        Me.LinkLabel7.Location = New System.Drawing.Point(12, 95)
        Me.LinkLabel7.Name = "LinkLabel7"
        Me.LinkLabel7.Size = New System.Drawing.Size(53, 19)
        Me.LinkLabel7.TabIndex = 22
        Me.LinkLabel7.TabStop = True
        Me.LinkLabel7.Text = "Github: "
        Me.ToolTip1.SetToolTip(Me.LinkLabel7, "https://code.example/sample-author")
        '
        '_About
        '
        Me.ClientSize = New System.Drawing.Size(326, 200)
        Me.Controls.Add(Me.LinkLabel7)
        Me.Controls.Add(Me.LinkLabel6)
        Me.Controls.Add(Me.LinkLabel5)
        Me.Controls.Add(Me.LinkLabel4)
        Me.Controls.Add(Me.LinkLabel3)
        Me.Controls.Add(Me.L_Version)
        Me.Controls.Add(Me.L_Created)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.LinkLabel2)
        Me.Controls.Add(Me.LinkLabel1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = Global.MediaFire_Explorer.My.Resources.Resources.INFO
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LinkLabel1 As LinkLabel
    Friend WithEvents LinkLabel2 As LinkLabel
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents L_Created As Label
    Friend WithEvents L_Version As Label
    Friend WithEvents LinkLabel3 As LinkLabel
    Friend WithEvents LinkLabel4 As LinkLabel
    Friend WithEvents LinkLabel5 As LinkLabel
    Friend WithEvents LinkLabel6 As LinkLabel
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents LinkLabel7 As LinkLabel
End Class
