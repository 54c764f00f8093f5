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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(_Files))
        Dim Node1 As DevComponents.AdvTree.Node = New DevComponents.AdvTree.Node()
        Dim Node2 As DevComponents.AdvTree.Node = New DevComponents.AdvTree.Node()
        Dim Node3 As DevComponents.AdvTree.Node = New DevComponents.AdvTree.Node()
        Dim Node4 As DevComponents.AdvTree.Node = New DevComponents.AdvTree.Node()
        Dim Node5 As DevComponents.AdvTree.Node = New DevComponents.AdvTree.Node()
        Dim Node6 As DevComponents.AdvTree.Node = New DevComponents.AdvTree.Node()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TreeviewFilesAdv1 = New DevComponents.AdvTree.AdvTree()
        Me.CH_Item = New DevComponents.AdvTree.ColumnHeader()
        Me.CH_Kind = New DevComponents.AdvTree.ColumnHeader()
        Me.CH_KindValue = New DevComponents.AdvTree.ColumnHeader()
        Me.CH_Permission = New DevComponents.AdvTree.ColumnHeader()
        Me.CH_PermissionValue = New DevComponents.AdvTree.ColumnHeader()
        Me.CH_Downloads = New DevComponents.AdvTree.ColumnHeader()
        Me.CH_DownloadsValue = New DevComponents.AdvTree.ColumnHeader()
        Me.CH_Size = New DevComponents.AdvTree.ColumnHeader()
        Me.CH_SizeValue = New DevComponents.AdvTree.ColumnHeader()
        Me.CH_Password = New DevComponents.AdvTree.ColumnHeader()
        Me.CH_PasswordValue = New DevComponents.AdvTree.ColumnHeader()
        Me.CH_Created = New DevComponents.AdvTree.ColumnHeader()
        Me.CH_CreatedValue = New DevComponents.AdvTree.ColumnHeader()
        Me.CH_Modified = New DevComponents.AdvTree.ColumnHeader()
        Me.CH_ModifiedValue = New DevComponents.AdvTree.ColumnHeader()
        Me.CH_ConfirmHash = New DevComponents.AdvTree.ColumnHeader()
        Me.CH_ConfirmHashValue = New DevComponents.AdvTree.ColumnHeader()
        Me.CH_MainHash = New DevComponents.AdvTree.ColumnHeader()
        Me.CH_MainHashValue = New DevComponents.AdvTree.ColumnHeader()
        Me.BubbleBarFilesFolders = New DevComponents.DotNetBar.BubbleBar()
        Me.BubbleBarTab_ToolStripItems = New DevComponents.DotNetBar.BubbleBarTab()
        Me.B_NopeMess = New DevComponents.DotNetBar.ButtonItem()
        Me.ItemContainer42 = New DevComponents.DotNetBar.ItemContainer()
        Me.B_FilesFolders = New DevComponents.DotNetBar.ButtonItem()
        Me.ItemContainer41 = New DevComponents.DotNetBar.ItemContainer()
        Me.B_CreateFolder = New DevComponents.DotNetBar.ButtonItem()
        Me.LoadMoreButton1 = New PrireLorTheme.Buttons.LoadMoreButton()
        Me.MainFolderPanel1 = New PrireLorTheme.Panels.MainFolderPanel()
        Me.TSCBox_Types = New PrireLorTheme.ComboBoxes.TSCBox()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        CType(Me.TreeviewFilesAdv1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainFolderPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TreeviewFilesAdv1
        '
        Me.TreeviewFilesAdv1.AccessibleRole = System.Windows.Forms.AccessibleRole.Outline
        Me.TreeviewFilesAdv1.AllowDrop = True
        Me.TreeviewFilesAdv1.AllowRowDrag = True
        Me.TreeviewFilesAdv1.BackColor = System.Drawing.SystemColors.Window
        Me.TreeviewFilesAdv1.BackgroundStyle.BackColor1.Color = System.Drawing.Color.FromArgb(CType(CType(173, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(229, Byte), Integer))
        Me.TreeviewFilesAdv1.BackgroundStyle.BackColor2.Color = System.Drawing.Color.Transparent
        Me.TreeviewFilesAdv1.BackgroundStyle.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(178, Byte), Integer), CType(CType(178, Byte), Integer), CType(CType(178, Byte), Integer))
        Me.TreeviewFilesAdv1.BackgroundStyle.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.TreeviewFilesAdv1.BackgroundStyle.TextColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.TreeviewFilesAdv1.Columns.Add(Me.CH_Item)
        Me.TreeviewFilesAdv1.Columns.Add(Me.CH_Kind)
        Me.TreeviewFilesAdv1.Columns.Add(Me.CH_KindValue)
        Me.TreeviewFilesAdv1.Columns.Add(Me.CH_Permission)
        Me.TreeviewFilesAdv1.Columns.Add(Me.CH_PermissionValue)
        Me.TreeviewFilesAdv1.Columns.Add(Me.CH_Downloads)
        Me.TreeviewFilesAdv1.Columns.Add(Me.CH_DownloadsValue)
        Me.TreeviewFilesAdv1.Columns.Add(Me.CH_Size)
        Me.TreeviewFilesAdv1.Columns.Add(Me.CH_SizeValue)
        Me.TreeviewFilesAdv1.Columns.Add(Me.CH_Password)
        Me.TreeviewFilesAdv1.Columns.Add(Me.CH_PasswordValue)
        Me.TreeviewFilesAdv1.Columns.Add(Me.CH_Created)
        Me.TreeviewFilesAdv1.Columns.Add(Me.CH_CreatedValue)
        Me.TreeviewFilesAdv1.Columns.Add(Me.CH_Modified)
        Me.TreeviewFilesAdv1.Columns.Add(Me.CH_ModifiedValue)
        Me.TreeviewFilesAdv1.Columns.Add(Me.CH_ConfirmHash)
        Me.TreeviewFilesAdv1.Columns.Add(Me.CH_ConfirmHashValue)
        Me.TreeviewFilesAdv1.Columns.Add(Me.CH_MainHash)
        Me.TreeviewFilesAdv1.Columns.Add(Me.CH_MainHashValue)
        Me.TreeviewFilesAdv1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeviewFilesAdv1.GridLineColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.TreeviewFilesAdv1.ImageList = Me.BubbleBarFilesFolders.TabItemImages
        Me.TreeviewFilesAdv1.Location = New System.Drawing.Point(0, 24)
        Me.TreeviewFilesAdv1.Name = "TreeviewFilesAdv1"
        Node1.Name = "FilesNode"
        Node1.Text = "Files"
        Node2.Expanded = True
        Node2.Name = "MainFilesNode"
        Node2.Text = "Root"
        Node3.Expanded = True
        Node3.Name = "MainFolderNode"
        Node3.Text = "Root"
        Node4.Name = "FoldersNode"
        Node4.Text = "Folders"
        Node5.Expanded = True
        Node5.Name = "MainFolderNode"
        Node5.Text = "Root"
        Node6.Name = "FilesNode"
        Node6.Text = "Files"
        Me.TreeviewFilesAdv1.Nodes.AddRange(New DevComponents.AdvTree.Node() {Node1, Node2, Node3, Node4, Node5, Node6})
        Me.TreeviewFilesAdv1.PathSeparator = ";"
        Me.TreeviewFilesAdv1.ShowImages = True
        Me.TreeviewFilesAdv1.ShowLines = False
        Me.TreeviewFilesAdv1.Size = New System.Drawing.Size(966, 447)
        Me.TreeviewFilesAdv1.TabIndex = 0
        Me.TreeviewFilesAdv1.Text = "Files List"
        '
        'CH_Item
        '
        Me.CH_Item.BackColor = System.Drawing.Color.White
        Me.CH_Item.Name = "CH_Item"
        Me.CH_Item.Text = "Item"
        Me.CH_Item.Width.Absolute = 150
        '
        'CH_Kind
        '
        Me.CH_Kind.Name = "CH_Kind"
        Me.CH_Kind.Text = "Kind"
        Me.CH_Kind.Width.Absolute = 100
        '
        'CH_KindValue
        '
        Me.CH_KindValue.Name = "CH_KindValue"
        Me.CH_KindValue.Text = "Value"
        Me.CH_KindValue.Visible = False
        Me.CH_KindValue.Width.Absolute = 150
        '
        'CH_Permission
        '
        Me.CH_Permission.Name = "CH_Permission"
        Me.CH_Permission.Text = "Permission"
        Me.CH_Permission.Width.Absolute = 150
        '
        'CH_PermissionValue
        '
        Me.CH_PermissionValue.Name = "CH_PermissionValue"
        Me.CH_PermissionValue.Text = "Value"
        Me.CH_PermissionValue.Visible = False
        Me.CH_PermissionValue.Width.Absolute = 150
        '
        'CH_Downloads
        '
        Me.CH_Downloads.Name = "CH_Downloads"
        Me.CH_Downloads.StretchFillSpace = True
        Me.CH_Downloads.Text = "Downloads"
        Me.CH_Downloads.Visible = False
        '
        'CH_DownloadsValue
        '
        Me.CH_DownloadsValue.Name = "CH_DownloadsValue"
        Me.CH_DownloadsValue.Text = "Value"
        Me.CH_DownloadsValue.Visible = False
        Me.CH_DownloadsValue.Width.Absolute = 150
        '
        'CH_Size
        '
        Me.CH_Size.Name = "CH_Size"
        Me.CH_Size.StretchFillSpace = True
        Me.CH_Size.Text = "Size"
        Me.CH_Size.Visible = False
        '
        'CH_SizeValue
        '
        Me.CH_SizeValue.Name = "CH_SizeValue"
        Me.CH_SizeValue.Text = "Value"
        Me.CH_SizeValue.Visible = False
        Me.CH_SizeValue.Width.Absolute = 150
        '
        'CH_Password
        '
        Me.CH_Password.Name = "CH_Password"
        Me.CH_Password.StretchFillSpace = True
        Me.CH_Password.Text = "Password"
        Me.CH_Password.Visible = False
        '
        'CH_PasswordValue
        '
        Me.CH_PasswordValue.Name = "CH_PasswordValue"
        Me.CH_PasswordValue.Text = "Value"
        Me.CH_PasswordValue.Visible = False
        Me.CH_PasswordValue.Width.Absolute = 150
        '
        'CH_Created
        '
        Me.CH_Created.Name = "CH_Created"
        Me.CH_Created.StretchFillSpace = True
        Me.CH_Created.Text = "Created"
        Me.CH_Created.Visible = False
        '
        'CH_CreatedValue
        '
        Me.CH_CreatedValue.Name = "CH_CreatedValue"
        Me.CH_CreatedValue.Text = "Value"
        Me.CH_CreatedValue.Visible = False
        Me.CH_CreatedValue.Width.Absolute = 150
        '
        'CH_Modified
        '
        Me.CH_Modified.Name = "CH_Modified"
        Me.CH_Modified.StretchFillSpace = True
        Me.CH_Modified.Text = "Modified"
        Me.CH_Modified.Visible = False
        '
        'CH_ModifiedValue
        '
        Me.CH_ModifiedValue.Name = "CH_ModifiedValue"
        Me.CH_ModifiedValue.Text = "Value"
        Me.CH_ModifiedValue.Visible = False
        Me.CH_ModifiedValue.Width.Absolute = 150
        '
        'CH_ConfirmHash
        '
        Me.CH_ConfirmHash.Name = "CH_ConfirmHash"
        Me.CH_ConfirmHash.StretchFillSpace = True
        Me.CH_ConfirmHash.Text = "ConfirmHash"
        Me.CH_ConfirmHash.Visible = False
        '
        'CH_ConfirmHashValue
        '
        Me.CH_ConfirmHashValue.Name = "CH_ConfirmHashValue"
        Me.CH_ConfirmHashValue.Text = "Value"
        Me.CH_ConfirmHashValue.Visible = False
        Me.CH_ConfirmHashValue.Width.Absolute = 150
        '
        'CH_MainHash
        '
        Me.CH_MainHash.Name = "CH_MainHash"
        Me.CH_MainHash.StretchFillSpace = True
        Me.CH_MainHash.Text = "MainHash"
        Me.CH_MainHash.Visible = False
        Me.CH_MainHash.Width.Absolute = 150
        '
        'CH_MainHashValue
        '
        Me.CH_MainHashValue.Name = "CH_MainHashValue"
        Me.CH_MainHashValue.Text = "Value"
        Me.CH_MainHashValue.Visible = False
        Me.CH_MainHashValue.Width.Absolute = 150
        '
        'BubbleBarFilesFolders
        '
        Me.BubbleBarFilesFolders.Dock = System.Windows.Forms.DockStyle.Top
        Me.BubbleBarFilesFolders.FadeEffect = True
        Me.BubbleBarFilesFolders.Location = New System.Drawing.Point(0, 0)
        Me.BubbleBarFilesFolders.Name = "BubbleBarFilesFolders"
        Me.BubbleBarFilesFolders.Padding = New System.Windows.Forms.Padding(0, 4, 0, 0)
        Me.BubbleBarFilesFolders.TabIndex = 2
        Me.BubbleBarFilesFolders.TabItems.AddRange(New DevComponents.DotNetBar.BubbleBarTab() {Me.BubbleBarTab_ToolStripItems})
        '
        'BubbleBarTab_ToolStripItems
        '
        Me.BubbleBarTab_ToolStripItems.PredefinedColor = DevComponents.DotNetBar.eTabItemColor.CadetBlue
        Me.BubbleBarTab_ToolStripItems.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.B_NopeMess})
        '
        'B_NopeMess
        '
        Me.B_NopeMess.GlobalItem = False
        Me.B_NopeMess.Image = Global.MediaFire_Explorer.My.Resources.Resources.CreatefolderBubbleBar
        Me.B_NopeMess.ImageLarge = Global.MediaFire_Explorer.My.Resources.Resources.CreatefolderBubbleBarLarge
        Me.B_NopeMess.Name = "B_NopeMess"
        Me.B_NopeMess.SubItemsExpandWidth = 24
        Me.B_NopeMess.Tooltip = "Coming Soon"
        '
        'ItemContainer42
        '
        Me.ItemContainer42.GlobalItem = False
        Me.ItemContainer42.ItemSpacing = 1
        Me.ItemContainer42.Name = "ItemContainer42"
        '
        '
        '
        Me.ItemContainer42.SingleLineLayout.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        '
        'B_FilesFolders
        '
        Me.B_FilesFolders.AutoExpandOnClick = True
        Me.B_FilesFolders.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.B_FilesFolders.GlobalItem = False
        Me.B_FilesFolders.Image = Global.MediaFire_Explorer.My.Resources.Resources.CreatefolderBubbleBar
        Me.B_FilesFolders.ImageLarge = Global.MediaFire_Explorer.My.Resources.Resources.CreatefolderBubbleBarLarge
        Me.B_FilesFolders.Name = "B_FilesFolders"
        Me.B_FilesFolders.Tooltip = "Files and Folders tabs"
        '
        'ItemContainer41
        '
        Me.ItemContainer41.GlobalItem = False
        Me.ItemContainer41.ItemSpacing = 1
        Me.ItemContainer41.Name = "ItemContainer41"
        '
        '
        '
        Me.ItemContainer41.SingleLineLayout.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        '
        'B_CreateFolder
        '
        Me.B_CreateFolder.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.B_CreateFolder.GlobalItem = False
        Me.B_CreateFolder.Image = Global.MediaFire_Explorer.My.Resources.Resources.CreatefolderBubbleBar
        Me.B_CreateFolder.ImageLarge = Global.MediaFire_Explorer.My.Resources.Resources.CreatefolderBubbleBarLarge
        Me.B_CreateFolder.Name = "B_CreateFolder"
        Me.B_CreateFolder.SubItemsExpandWidth = 24
        Me.B_CreateFolder.Text = "ButtonItem1"
        Me.B_CreateFolder.Tooltip = "ff"
        '
        'LoadMoreButton1
        '
        Me.LoadMoreButton1.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.LoadMoreButton1.BackColor = System.Drawing.Color.Transparent
        Me.LoadMoreButton1.BackgroundColor = System.Drawing.Color.White
        Me.LoadMoreButton1.CornerRadius = 20
        Me.LoadMoreButton1.Enabled = False
        Me.LoadMoreButton1.Location = New System.Drawing.Point(437, 584)
        Me.LoadMoreButton1.Name = "LoadMoreButton1"
        Me.LoadMoreButton1.Rotation = 90
        Me.LoadMoreButton1.Size = New System.Drawing.Size(100, 40)
        Me.LoadMoreButton1.TabIndex = 2
        Me.LoadMoreButton1.Tag = CType(1, Long)
        Me.LoadMoreButton1.Text = "Load More..."
        Me.LoadMoreButton1.UseVisualStyleBackColor = False
        '
        'MainFolderPanel1
        '
        Me.MainFolderPanel1.Controls.Add(Me.TreeviewFilesAdv1)
        Me.MainFolderPanel1.Controls.Add(Me.BubbleBarFilesFolders)
        Me.MainFolderPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainFolderPanel1.Location = New System.Drawing.Point(0, 42)
        Me.MainFolderPanel1.Name = "MainFolderPanel1"
        Me.MainFolderPanel1.Padding = New System.Windows.Forms.Padding(0, 24, 0, 0)
        Me.MainFolderPanel1.Size = New System.Drawing.Size(966, 471)
        Me.MainFolderPanel1.TabIndex = 11
        '
        'TSCBox_Types
        '
        Me.TSCBox_Types.BackColor = System.Drawing.Color.Transparent
        Me.TSCBox_Types.Dock = System.Windows.Forms.DockStyle.Top
        Me.TSCBox_Types.LeftForeColor = System.Drawing.Color.CadetBlue
        Me.TSCBox_Types.Location = New System.Drawing.Point(0, 0)
        Me.TSCBox_Types.Name = "TSCBox_Types"
        Me.TSCBox_Types.Padding = New System.Windows.Forms.Padding(5, 16, 0, 0)
        Me.TSCBox_Types.RightForeColor = System.Drawing.Color.CadetBlue
        Me.TSCBox_Types.Size = New System.Drawing.Size(966, 42)
        Me.TSCBox_Types.TabIndex = 35
        '
        'BackgroundWorker1
        '
        Me.BackgroundWorker1.WorkerReportsProgress = True
        Me.BackgroundWorker1.WorkerSupportsCancellation = True
        '
        '_Files
        '
        Me.ClientSize = New System.Drawing.Size(966, 513)
        Me.Controls.Add(Me.MainFolderPanel1)
        Me.Controls.Add(Me.LoadMoreButton1)
        Me.Controls.Add(Me.TSCBox_Types)
        Me.DoubleBuffered = True
        Me.Icon = Global.MediaFire_Explorer.My.Resources.Resources.FileFolder
        Me.Name = "_Files"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        CType(Me.TreeviewFilesAdv1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainFolderPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents TreeviewFilesAdv1 As DevComponents.AdvTree.AdvTree
    Friend WithEvents CH_Item As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents CH_Kind As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents CH_KindValue As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents CH_Permission As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents CH_PermissionValue As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents CH_Downloads As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents CH_DownloadsValue As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents CH_Size As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents CH_SizeValue As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents CH_Password As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents CH_PasswordValue As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents CH_Created As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents CH_CreatedValue As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents CH_Modified As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents CH_ModifiedValue As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents CH_ConfirmHash As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents CH_ConfirmHashValue As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents CH_MainHash As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents CH_MainHashValue As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents BubbleBarFilesFolders As DevComponents.DotNetBar.BubbleBar
    Friend WithEvents BubbleBarTab_ToolStripItems As DevComponents.DotNetBar.BubbleBarTab
    Friend WithEvents B_NopeMess As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer42 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents B_FilesFolders As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer41 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents B_CreateFolder As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents MainFolderPanel1 As PrireLorTheme.Panels.MainFolderPanel
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
End Class
