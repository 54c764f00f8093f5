' Builds the tree nodes for a "Public Urls" section: one header node, and item nodes that each
' wrap either a shared folder or a shared file. The header defines four child columns: Name, Size,
' Url and a narrow copy-button column. Each item node fills matching cells with its size, its
' public link and a hosted copy button. Item nodes record in Kind which metadata they hold. The
' copy button and the context menu read Kind at click time to choose the link: a folder link is
' built from the folder ID, and a file link is the metadata's normal download link.
Imports DevComponents.AdvTree
Imports DevComponents.DotNetBar
Imports MediafireSDK
Imports MediafireSDK.JSON

Public Class PublicUrlsTreeNode
    Inherits Node
    ''' <summary>
    ''' Styles the header and registers its child column headers, so item nodes added beneath it
    ''' line up under Name, Size, Url and the copy column.
    ''' </summary>
    Public Sub New()
        Text = "Public Urls"
        Dim loStyle As New ElementStyle
        loStyle.Font = New Font("Segoe UI", 12.0!)
        loStyle.TextColor = Color.FromArgb(0, 122, 204)
        Style = loStyle
        Image = My.Resources.link_24
        CheckBoxVisible = False

        GenerateNodesColumns.ForEach(Sub(x) NodesColumns.Add(x))

        AddHandler NodeDoubleClick, Async Sub()

                                    End Sub
    End Sub
    ''' <summary>
    ''' Raises NodeDoubleClick from code, so handlers attached in the constructor run just as they
    ''' would for a user double-click.
    ''' </summary>
    Sub InvokeDoubleClick()
        InvokeNodeDoubleClick(Me, Nothing)
    End Sub
    ''' <summary>
    ''' Builds a new list on every call, so each node owns its own ColumnHeader instances. Widths
    ''' are absolute pixels: 220, 80, 250 and 20.
    ''' </summary>
    Function GenerateNodesColumns() As List(Of ColumnHeader)
        Dim lsColl As New List(Of ColumnHeader)
        Dim col_n As New ColumnHeader() With {.Text = "Name", .ColumnName = "col_Name"}
        col_n.Width.Absolute = 220
        lsColl.Add(col_n)

        Dim col_s As New ColumnHeader() With {.Text = "Size", .ColumnName = "col_Size"}
        col_s.Width.Absolute = 80
        lsColl.Add(col_s)

        Dim col_u As New ColumnHeader() With {.Text = "Url", .ColumnName = "col_Url"}
        col_u.Width.Absolute = 250
        lsColl.Add(col_u)

        Dim col_c As New ColumnHeader() With {.Text = "Copy to Clipboard", .ColumnName = "col_CopyClipboard"}
        col_c.Width.Absolute = 20
        lsColl.Add(col_c)

        Return lsColl
    End Function
End Class
Public Class PublicUrlsItemTreeNode
    Inherits Node
    ''' <summary>
    ''' This field initializer runs before either constructor body, so the button already exists
    ''' when it is placed in the last cell. Its click handler reads Kind only when clicked, after
    ''' the constructor has set it.
    ''' </summary>
    Private WithEvents CkeckedButton As GlassButton = CkeckedTasksButton(25, 25)
    Private context As New ContextMenuStrip() With {.BackColor = Color.White}

    Private _dmeta As JSON_FolderMetadata
    Private _fmeta As JSON_FileMetadata
    ''' <summary>
    ''' Tells which of _dmeta or _fmeta is in use. Each constructor sets only its own metadata
    ''' field, so the other one stays Nothing.
    ''' </summary>
    Private _Kind As FuncCore.KindEnum

    ''' <summary>
    ''' A folder item sets Kind before DMeta and fills the Size, Url and copy-button cells in column
    ''' order after the Name text.
    ''' </summary>
    Public Sub New(ByVal _meta As JSON_FolderMetadata)
        Me.Kind = FuncCore.KindEnum.Dir

        Me.DMeta = _meta
        Image = My.Resources.folder16
        ' For a folder named Docs with 3 files and 1 subfolder, the text reads "Docs (F:3 D:1)",
        ' with the counts in silver markup.
        Text = String.Format("{0} <font color=""Silver"">(F:{1} D:{2})</font>", _meta.name, _meta.total_files, _meta.total_folders)

        Dim loStyle As New ElementStyle
        loStyle.Font = New Font("Segoe UI", 10.0!)
        loStyle.TextColor = Color.FromArgb(0, 97, 213)
        Style = loStyle

        Cells.Add(New Cell() With {.Text = ConvSize(_meta.total_size)})
        ' This uses the same folder/{FolderID}/folder pattern as both copy handlers, so all three
        ' must change together for the shown and copied links to agree.
        Cells.Add(New Cell() With {.Text = $"https://www.mediafire.com/folder/{_meta.FolderID}/folder"})
        Cells.Add(New Cell() With {.HostedControl = CkeckedButton})

        ' Only the folder constructor adds child column headers; the file constructor adds none.
        GenerateNodesColumns.ForEach(Sub(x) NodesColumns.Add(x))

        ' Each item gets new menu items from the factory methods, and their handlers close over
        ' this node, so they act on this node's Kind and metadata.
        context.Items.Add(ContextMenuItem_CopyToClip)
        context.Items.Add(ContextMenuItem_UnPublic)
        ContextMenu = context

        AddHandler NodeDoubleClick, Async Sub()

                                    End Sub
    End Sub
    ''' <summary>
    ''' A file item shows a checkbox, unlike a folder item, and takes its link straight from the
    ''' file metadata.
    ''' </summary>
    Public Sub New(ByVal _meta As JSON_FileMetadata)
        Me.Kind = FuncCore.KindEnum.File

        Me.FMeta = _meta

        Text = _meta.name
        Image = My.Resources.document16
        CheckBoxVisible = True

        Dim loStyle As New ElementStyle
        loStyle.Font = New Font("Segoe UI", 10.0!)
        loStyle.TextColor = Color.FromArgb(0, 97, 213)
        Style = loStyle

        Cells.Add(New Cell() With {.Text = ConvSize(_meta.size)})
        ' The displayed URL and the copied URL both come from links.normal_download, so they stay
        ' identical.
        Cells.Add(New Cell() With {.Text = _meta.links.normal_download})
        Cells.Add(New Cell() With {.HostedControl = CkeckedButton})

        context.Items.Add(ContextMenuItem_CopyToClip)
        context.Items.Add(ContextMenuItem_UnPublic)
        ContextMenu = context
    End Sub
    Sub InvokeDoubleClick()
        InvokeNodeDoubleClick(Me, Nothing)
    End Sub
    Public Property DMeta() As JSON_FolderMetadata
        Get
            Return _dmeta
        End Get
        Set(ByVal value As JSON_FolderMetadata)
            _dmeta = value
        End Set
    End Property
    Public Property FMeta() As JSON_FileMetadata
        Get
            Return _fmeta
        End Get
        Set(ByVal value As JSON_FileMetadata)
            _fmeta = value
        End Set
    End Property
    Public Property Kind() As FuncCore.KindEnum
        Get
            Return _Kind
        End Get
        Set(ByVal value As FuncCore.KindEnum)
            _Kind = value
        End Set
    End Property
    Function GenerateNodesColumns() As List(Of ColumnHeader)
        Dim lsColl As New List(Of ColumnHeader)
        Dim col_n As New ColumnHeader() With {.Text = "Name", .ColumnName = "col_Name"}
        col_n.Width.Absolute = 220
        lsColl.Add(col_n)

        Dim col_s As New ColumnHeader() With {.Text = "Size", .ColumnName = "col_Size"}
        col_s.Width.Absolute = 80
        lsColl.Add(col_s)

        Dim col_u As New ColumnHeader() With {.Text = "Url", .ColumnName = "col_Url"}
        col_u.Width.Absolute = 250
        lsColl.Add(col_u)

        Dim col_c As New ColumnHeader() With {.Text = "Copy to Clipboard", .ColumnName = "col_CopyClipboard"}
        col_c.Width.Absolute = 20
        lsColl.Add(col_c)

        Return lsColl
    End Function

    ''' <summary>
    ''' With the defaults of 25 by 25, the button is square. It is docked left in its cell and shows
    ''' only an image plus a tooltip.
    ''' </summary>
    Private Function CkeckedTasksButton(Optional ByVal w As Integer = 25, Optional ByVal h As Integer = 25) As GlassButton
        Dim _connect As New GlassButton()
        _connect.Cursor = Cursors.Hand
        _connect.BackColor = Color.White
        _connect.Dock = DockStyle.Left
        _connect.Enabled = True
        _connect.FadeOnFocus = True
        _connect.ForeColor = Color.FromArgb(0, 97, 213)
        _connect.Image = My.Resources.copytoclipboard_16
        _connect.InnerBorderColor = Color.FromArgb(216, 220, 223)
        _connect.Location = New Point(0, 0)
        _connect.Name = "B_loadMoreVideos"
        _connect.Size = New Size(w, h)

        Dim ToolTip1 As New ToolTip()
        ToolTip1.SetToolTip(_connect, "Copy url to clipboard")

        _connect.TextAlign = ContentAlignment.MiddleRight
        _connect.TextImageRelation = TextImageRelation.ImageBeforeText
        _connect.UnEnabledForeColor = Color.FromArgb(191, 216, 252)
        ' When Kind is Dir, this copies the built folder URL; when Kind is File, it copies the
        ' download link. Any other Kind value leaves the clipboard untouched.
        AddHandler _connect.Click, Sub()
                                       Select Case Me.Kind
                                           Case FuncCore.KindEnum.Dir
                                               Clipboard.SetText($"https://www.mediafire.com/folder/{Me.DMeta.FolderID}/folder")
                                           Case FuncCore.KindEnum.File
                                               Clipboard.SetText(Me.FMeta.links.normal_download)
                                       End Select
                                   End Sub

        Return _connect
    End Function
    Function ContextMenuItem_CopyToClip() As ToolStripMenuItem
        Dim Item As New ToolStripMenuItem
        Item.Text = "Copy url to clipboard"
        Item.Image = My.Resources.copytoclipboard_16
        Item.BackColor = Color.White
        Item.ForeColor = Color.FromArgb(0, 122, 204)
        ' This repeats the button's selection logic, so the menu item and the button copy the same
        ' link for a given node.
        AddHandler Item.Click, Sub()
                                   Select Case Me.Kind
                                       Case FuncCore.KindEnum.Dir
                                           Clipboard.SetText($"https://www.mediafire.com/folder/{Me.DMeta.FolderID}/folder")
                                       Case FuncCore.KindEnum.File
                                           Clipboard.SetText(Me.FMeta.links.normal_download)
                                   End Select
                               End Sub
        Return Item
    End Function
    ''' <summary>
    ''' Returns a new "UnPublic" menu item with the private icon each time it is called.
    ''' </summary>
    Function ContextMenuItem_UnPublic() As ToolStripMenuItem
        Dim Item As New ToolStripMenuItem
        Item.Text = "UnPublic"
        Item.Image = My.Resources.privateCol_16
        Item.BackColor = Color.White
        Item.ForeColor = Color.FromArgb(0, 122, 204)
        AddHandler Item.Click, Async Sub()

                               End Sub
        Return Item
    End Function
End Class
