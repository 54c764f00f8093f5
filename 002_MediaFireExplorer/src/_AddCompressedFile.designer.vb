Imports DevComponents.AdvTree
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class _AddCompressedFile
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(_AddCompressedFile))
        Me.GroupPanel1 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.FileBrowserTopPanel1 = New PrireLor.Controls.FileBrowserTopPanel()
        Me.TreeListView1 = New WinControls.ListView.TreeListView()
        Me.ListViewColumn1 = New WinControls.ListView.ListViewColumn()
        Me.ListViewColumn2 = New WinControls.ListView.ListViewColumn()
        Me.ListViewColumn3 = New WinControls.ListView.ListViewColumn()
        Me.GroupPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupPanel1
        '
        Me.GroupPanel1.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel1.Controls.Add(Me.FileBrowserTopPanel1)
        Me.GroupPanel1.Controls.Add(Me.TreeListView1)
        Me.GroupPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupPanel1.DrawTitleBox = False
        Me.GroupPanel1.Location = New System.Drawing.Point(0, 0)
        Me.GroupPanel1.Name = "GroupPanel1"
        Me.GroupPanel1.Size = New System.Drawing.Size(797, 392)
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
        'FileBrowserTopPanel1
        '
        Me.FileBrowserTopPanel1.B_ViewArchiveFile = Nothing
        Me.FileBrowserTopPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.FileBrowserTopPanel1.L_CurrentFolder = Nothing
        Me.FileBrowserTopPanel1.Location = New System.Drawing.Point(0, 0)
        Me.FileBrowserTopPanel1.Name = "FileBrowserTopPanel1"
        Me.FileBrowserTopPanel1.Size = New System.Drawing.Size(797, 24)
        Me.FileBrowserTopPanel1.TabIndex = 23
        '
        'TreeListView1
        '
        '
        '
        '
        Me.TreeListView1.BackgroundStyle.Class = "TreeBorderKey"
        Me.TreeListView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TreeListView1.Columns.AddRange(New WinControls.ListView.ListViewColumn() {Me.ListViewColumn1, Me.ListViewColumn2, Me.ListViewColumn3})
        Me.TreeListView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeListView1.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.TreeListView1.GridLineColor = System.Drawing.Color.White
        Me.TreeListView1.GridLines = True
        Me.TreeListView1.HideSelection = False
        Me.TreeListView1.Location = New System.Drawing.Point(0, 0)
        Me.TreeListView1.MultiSelect = False
        Me.TreeListView1.Name = "TreeListView1"
        Me.TreeListView1.SelectedNode = Nothing
        Me.TreeListView1.SmartScrollbars = True
        Me.TreeListView1.Size = New System.Drawing.Size(797, 392)
        Me.TreeListView1.TabIndex = 0
        '
        'ListViewColumn1
        '
        Me.ListViewColumn1.DefaultText = "ListViewColumn1"
        Me.ListViewColumn1.Name = "ListViewColumn1"
        Me.ListViewColumn1.Text = "Name"
        Me.ListViewColumn1.Width.Absolute = 500
        '
        'ListViewColumn2
        '
        Me.ListViewColumn2.DefaultText = "ListViewColumn2"
        Me.ListViewColumn2.Name = "ListViewColumn2"
        Me.ListViewColumn2.Text = "Size"
        Me.ListViewColumn2.Width.Absolute = 150
        '
        'ListViewColumn3
        '
        Me.ListViewColumn3.DefaultText = "ListViewColumn3"
        Me.ListViewColumn3.Name = "ListViewColumn3"
        Me.ListViewColumn3.Text = "Type"
        Me.ListViewColumn3.Width.Absolute = 150
        '
        '_AddCompressedFile
        '
        Me.ClientSize = New System.Drawing.Size(797, 392)
        Me.Controls.Add(Me.GroupPanel1)
        Me.DoubleBuffered = True
        Me.Icon = Global.MediaFire_Explorer.My.Resources.Resources.Zip
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(800, 430)
        Me.Name = "_AddCompressedFile"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Add Compressed file(Drag and Drop)"
        Me.GroupPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupPanel1 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents TreeListView1 As WinControls.ListView.TreeListView
    Friend WithEvents ListViewColumn1 As WinControls.ListView.ListViewColumn
    Friend WithEvents ListViewColumn2 As WinControls.ListView.ListViewColumn
    Friend WithEvents ListViewColumn3 As WinControls.ListView.ListViewColumn
    Friend WithEvents FileBrowserTopPanel1 As PrireLor.Controls.FileBrowserTopPanel
End Class
