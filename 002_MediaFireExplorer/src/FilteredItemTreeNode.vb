' Shows one MediaFire listing entry as an AdvTree node, built from either folder or file JSON
' metadata. The folder constructor sets Kind to Dir, shows the name with file and folder counts,
' attaches a context menu holding the Load More item and hooks double-click. The file constructor
' sets Kind to File and shows a radio-style check box instead. Kind tells callers which of DMeta
' or FMeta is filled.
Imports MediaFire_Explorer.FuncCore
Imports MediafireSDK
Imports MediafireSDK.Utilitiez

Public Class FilteredItemTreeNode
    Inherits DevComponents.AdvTree.Node

    ''' <summary>
    ''' Only the folder constructor adds an item to this menu and attaches it, so file nodes have no
    ''' context menu.
    ''' </summary>
    Private context As New ContextMenuStrip With {.BackColor = Color.White}

    Public Sub InvokeDoubleClick()
        ' Raises the node's double-click event with this node as sender and no event arguments, as
        ' if the user had double-clicked it.
        Me.InvokeNodeDoubleClick(Me, Nothing)
    End Sub

    Private SelectedType As MediafireSDK.Utilitiez.FilesFilterEnum

    ''' <summary>
    ''' Each constructor sets only the property for its own kind, so the other one stays Nothing.
    ''' </summary>
    Public Property DMeta As JSON.JSON_FolderMetadata
    Public Property FMeta As JSON.JSON_FileMetadata

    Public Sub New(ByVal _meta As JSON.JSON_FolderMetadata, _SelectedType As Utilitiez.FilesFilterEnum)
        Me.Kind = KindEnum.Dir
        DMeta = _meta
        SelectedType = _SelectedType
        Me.Image = My.Resources.folder16
        ' A folder named Docs with 3 files and 2 folders reads "Docs (F:3 D:2)", with the counts
        ' in silver.
        Me.Text = String.Format("{0} <font color=""Silver"">(F:{1} D:{2})</font>", _meta.name, _meta.total_files, _meta.total_folders)
        Me.Style = New DevComponents.DotNetBar.ElementStyle With {.Font = New Font("Segoe UI", 10), .TextColor = Color.FromArgb(0, 97, 213)}
        context.Items.Add(B_LoadMore)
        Me.ContextMenu = context
        AddHandler Me.NodeDoubleClick, AddressOf FilteredItemTreeNode_NodeDoubleClick
    End Sub

    Public Sub New(ByVal _meta As JSON.JSON_FileMetadata, _SelectedType As Utilitiez.FilesFilterEnum)
        Me.Kind = KindEnum.File
        FMeta = _meta
        Me.SelectedType = _SelectedType
        Me.Text = _meta.name
        Me.Image = My.Resources.document16
        Me.CheckBoxVisible = True
        Me.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.Style = New DevComponents.DotNetBar.ElementStyle With {.Font = New Font("Segoe UI", 10), .TextColor = Color.FromArgb(0, 97, 213)}
    End Sub

    Public Property Kind As KindEnum

    Private LoadMoreItem As ToolStripMenuItem

    ''' <summary> Load More Results ToolStripItem
    ''' </summary>
    Public ReadOnly Property B_LoadMore() As ToolStripMenuItem
        Get
            ' The first read builds the node's item; later reads get the same one, so its Tag (the
            ' next page) and Enabled state last from one listing to the next.
            If LoadMoreItem IsNot Nothing Then Return LoadMoreItem
            LoadMoreItem = New ToolStripMenuItem With {
                .Text = "Load More Results",
                .Tag = 1,
                .Image = My.Resources.pulldown_16,
                .BackColor = Color.White,
                .ForeColor = Color.FromArgb(0, 122, 204)
            }
            AddHandler LoadMoreItem.Click, Async Sub()
                                           End Sub
            Return LoadMoreItem
        End Get
    End Property

    Private Async Sub FilteredItemTreeNode_NodeDoubleClick()
        'Going down
    End Sub
End Class
