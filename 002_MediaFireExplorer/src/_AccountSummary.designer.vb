<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class _AccountSummary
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(_AccountSummary))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupPanel1 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ListViewEmbeddedControls1 = New PrireLorListView.ListViewEmbeddedControls()
        Me.Cheader0 = New System.Windows.Forms.ColumnHeader()
        Me.Cheader1 = New System.Windows.Forms.ColumnHeader()
        Me.GroupPanel1.SuspendLayout
        Me.GroupBox1.SuspendLayout
        Me.SuspendLayout
        '
        'GroupPanel1
        '
        Me.GroupPanel1.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel1.Controls.Add(Me.GroupBox1)
        Me.GroupPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupPanel1.DrawTitleBox = false
        Me.GroupPanel1.Location = New System.Drawing.Point(0, 0)
        Me.GroupPanel1.Name = "GroupPanel1"
        Me.GroupPanel1.Size = New System.Drawing.Size(546, 315)
        '
        '
        '
        Me.GroupPanel1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.GroupPanel1.Style.BackColorGradientAngle = 90
        Me.GroupPanel1.Style.BackColorGradientType = DevComponents.DotNetBar.eGradientType.Linear
        Me.GroupPanel1.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderBottomWidth = 1
        Me.GroupPanel1.Style.BorderColor = System.Drawing.SystemColors.Control
        Me.GroupPanel1.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderLeftWidth = 1
        Me.GroupPanel1.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderRightWidth = 1
        Me.GroupPanel1.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderTopWidth = 1
        Me.GroupPanel1.Style.CornerDiameter = 4
        Me.GroupPanel1.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel1.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.GroupPanel1.Style.TextColor = System.Drawing.SystemColors.ControlText
        Me.GroupPanel1.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Far
        '
        '
        '
        Me.GroupPanel1.StyleMouseDown.Alignment = System.Drawing.StringAlignment.Center
        Me.GroupPanel1.StyleMouseDown.BackColorGradientAngle = 90
        Me.GroupPanel1.StyleMouseDown.BackColorGradientType = DevComponents.DotNetBar.eGradientType.Linear
        Me.GroupPanel1.StyleMouseDown.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.GroupPanel1.StyleMouseDown.TextColor = System.Drawing.SystemColors.ControlText
        Me.GroupPanel1.StyleMouseDown.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Far
        '
        '
        '
        Me.GroupPanel1.StyleMouseOver.Alignment = System.Drawing.StringAlignment.Center
        Me.GroupPanel1.StyleMouseOver.BackColorGradientAngle = 90
        Me.GroupPanel1.StyleMouseOver.BackColorGradientType = DevComponents.DotNetBar.eGradientType.Linear
        Me.GroupPanel1.StyleMouseOver.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.GroupPanel1.StyleMouseOver.TextColor = System.Drawing.SystemColors.ControlText
        Me.GroupPanel1.StyleMouseOver.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Far
        Me.GroupPanel1.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ListViewEmbeddedControls1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(546, 315)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = false
        '
        'ListViewEmbeddedControls1
        '
        Me.ListViewEmbeddedControls1.AllowColumnReorder = true
        Me.ListViewEmbeddedControls1.AutoSizeColumns = false
        Me.ListViewEmbeddedControls1.BackColor = System.Drawing.Color.Black
        Me.ListViewEmbeddedControls1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListViewEmbeddedControls1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Cheader0, Me.Cheader1})
        Me.ListViewEmbeddedControls1.Items.AddRange(New System.Windows.Forms.ListViewItem() {New System.Windows.Forms.ListViewItem(New String() {"First name", ""}), New System.Windows.Forms.ListViewItem(New String() {"Last name", ""}), New System.Windows.Forms.ListViewItem(New String() {"Email", ""}), New System.Windows.Forms.ListViewItem(New String() {"Storage", ""}), New System.Windows.Forms.ListViewItem(New String() {"Bandwidth used", ""}), New System.Windows.Forms.ListViewItem(New String() {"Streaming bandwidth", ""}), New System.Windows.Forms.ListViewItem(New String() {"One-time keys", ""}), New System.Windows.Forms.ListViewItem(New String() {"Total files", ""}), New System.Windows.Forms.ListViewItem(New String() {"Total folders", ""}), New System.Windows.Forms.ListViewItem(New String() {"Storage bonus", ""})})
        Me.ListViewEmbeddedControls1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListViewEmbeddedControls1.FullRowSelect = true
        Me.ListViewEmbeddedControls1.GridLines = true
        Me.ListViewEmbeddedControls1.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.ListViewEmbeddedControls1.HideSelection = false
        Me.ListViewEmbeddedControls1.Location = New System.Drawing.Point(3, 17)
        Me.ListViewEmbeddedControls1.Name = "ListViewEmbeddedControls1"
        Me.ListViewEmbeddedControls1.Size = New System.Drawing.Size(540, 295)
        Me.ListViewEmbeddedControls1.TabIndex = 0
        Me.ListViewEmbeddedControls1.UseCompatibleStateImageBehavior = false
        Me.ListViewEmbeddedControls1.View = System.Windows.Forms.View.Details
        '
        'Cheader0
        '
        Me.Cheader0.Text = "Item"
        Me.Cheader0.Width = 120
        '
        'Cheader1
        '
        Me.Cheader1.Text = "Overview"
        Me.Cheader1.Width = 418
        '
        '_AccountSummary
        '
        Me.ClientSize = New System.Drawing.Size(546, 315)
        Me.Controls.Add(Me.GroupPanel1)
        Me.DoubleBuffered = true
        Me.Icon = Global.MediaFire_Explorer.My.Resources.Resources.ACCOUNT
        Me.KeyPreview = true
        Me.Name = "_AccountSummary"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Account Summary"
        Me.GroupPanel1.ResumeLayout(false)
        Me.GroupBox1.ResumeLayout(false)
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupPanel1 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ListViewEmbeddedControls1 As PrireLorListView.ListViewEmbeddedControls
    Friend WithEvents Cheader0 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Cheader1 As System.Windows.Forms.ColumnHeader
End Class
