' Builds the "Folders" node that sits under the recycle bin in an AdvTree, with blue Segoe UI
' text, an icon and no checkbox. The constructor fills NodesColumns from GenerateNodesColumns,
' which sets the column headers for this node's child rows. It then fills the per-instance context
' strip through SetContextMenu and attaches it. The menu offers "Load More Results".
Imports DevComponents.AdvTree
Imports MediaFire_Explorer.MediafireSDK

Public Class RecycleBinFoldersTreeNode
    Inherits Node
    ''' <summary>
    ''' Each node owns its own strip. SetContextMenu fills it and the constructor attaches it, so
    ''' nodes never share menu items.
    ''' </summary>
    Dim context As New ContextMenuStrip With {
        .BackColor = Color.White
    }
    Public Property StartPage As Integer = 1

    Public Sub New()
        'set text to node
        Me.Text = "Folders"
        ' RGB (0, 122, 204) is the same blue used for the menu item's text, giving node and menu
        ' one accent colour.
        Me.Style = New DevComponents.DotNetBar.ElementStyle With {.Font = New Font("Segoe UI", 12), .TextColor = Color.FromArgb(0, 122, 204)}
        Me.Image = My.Resources.RecycleBinFolder_30
        Me.CheckBoxVisible = False
        ' GenerateNodesColumns returns a new list of new headers on every call, so each node gets
        ' its own ColumnHeader objects.
        GenerateNodesColumns.ForEach(Sub(c) Me.NodesColumns.Add(c))


        AddHandler Me.NodeDoubleClick, Async Sub()

                                       End Sub
        ' SetContextMenu appends to the strip on every call. It runs once here so the menu holds
        ' one entry.
        SetContextMenu()
        Me.ContextMenu = context
    End Sub
    ''' <summary>
    ''' Only headers passed to cols.Add are returned, and the add order becomes the column order.
    ''' Their absolute widths total 220+80+85+100+155+16+16 = 672.
    ''' </summary>
    Public Function GenerateNodesColumns() As List(Of ColumnHeader)
        Dim cols As List(Of ColumnHeader) = New List(Of ColumnHeader)

        Dim col_Name As New ColumnHeader With {.Text = "Name", .ColumnName = "col_Name"}
        col_Name.Width.Absolute = 220
        cols.Add(col_Name)

        Dim col_Size As New ColumnHeader With {.Text = "Size", .ColumnName = "col_Size"}
        col_Size.Width.Absolute = 80
        cols.Add(col_Size)

        Dim col_CountFiles As New ColumnHeader With {.Text = "Files", .ColumnName = "col_FilesCount"}
        col_CountFiles.Width.Absolute = 50

        Dim col_foldersCount As New ColumnHeader With {.Text = "Folders", .ColumnName = "col_FoldersCount"}
        col_foldersCount.Width.Absolute = 50

        Dim col_createdDate As New ColumnHeader With {.Text = "Created Date", .ColumnName = "col_CreatedDate"}
        col_createdDate.Width.Absolute = 85
        cols.Add(col_createdDate)

        Dim col_UpdatedDate As New ColumnHeader With {.Text = "Updated Date", .ColumnName = "col_UpdatedDate"}
        col_UpdatedDate.Width.Absolute = 140

        Dim col_Progress As New ColumnHeader With {.Text = "Progress", .ColumnName = "col_ProgressBar"}
        col_Progress.Width.Absolute = 100
        cols.Add(col_Progress)

        Dim col_Status As New ColumnHeader With {.Text = "Status", .ColumnName = "col_Status"}
        col_Status.Width.Absolute = 155
        cols.Add(col_Status)

        Dim col_isPrivate As New ColumnHeader With {.Text = "Private", .ColumnName = "col_Private"}
        ' The Private and Locked columns get 16 each, far narrower than their header text.
        col_isPrivate.Width.Absolute = 16
        cols.Add(col_isPrivate)

        Dim col_Locked As New ColumnHeader With {.Text = "Locked", .ColumnName = "col_Locked"}
        col_Locked.Width.Absolute = 16
        cols.Add(col_Locked)
        Return cols
    End Function
    Public Sub SetContextMenu()
        ' ContextMenuItem_LoadMoreResults is called without parentheses here, and each call builds
        ' a new item.
        context.Items.Add(ContextMenuItem_LoadMoreResults)
    End Sub
#Region "Context Menu Items"

    ''' <summary>
    ''' Builds a fresh item with its own Click handler on every call, styled with the node's white
    ''' and blue colours.
    ''' </summary>
    Public Function ContextMenuItem_LoadMoreResults() As ToolStripMenuItem
        Dim item_loadMoreResults As New ToolStripMenuItem With {.Text = "Load More Results",
            .Image = My.Resources.pulldown_16,
            .BackColor = Color.White,
            .ForeColor = Color.FromArgb(0, 122, 204)
        }
        AddHandler item_loadMoreResults.Click, Async Sub()

                                               End Sub
        Return item_loadMoreResults
    End Function

#End Region

End Class
