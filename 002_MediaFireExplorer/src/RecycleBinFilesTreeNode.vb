' Defines the "Files" header node of a recycle bin view. It has its own child columns and a
' context menu offering "Load More Results". StartPage holds a page number that begins at 1.
Imports DevComponents.AdvTree
Imports DevComponents.DotNetBar
Imports MediafireSDK
Imports MediafireSDK.JSON

Public Class RecycleBinFilesTreeNode
    Inherits Node
    Private context As New ContextMenuStrip() With {.BackColor = Color.White}
    ''' <summary>
    ''' Starts at 1, so the first page is 1 rather than 0.
    ''' </summary>
    Public Property StartPage As Integer = 1
    Public Sub New()
        Text = "Files"
        Dim loStyle As New ElementStyle
        loStyle.Font = New Font("Segoe UI", 12.0!)
        loStyle.TextColor = Color.FromArgb(0, 122, 204)
        Style = loStyle
        Image = My.Resources.RecycleBinFile_30
        CheckBoxVisible = False

        GenerateNodesColumns.ForEach(Sub(x) NodesColumns.Add(x))

        AddHandler NodeDoubleClick, Async Sub()

                                    End Sub

        ' Fills this node's own strip with its item and then attaches it. Each node therefore gets
        ' its own menu and does not share one with others.
        SetContextMenu()
        ContextMenu = context
    End Sub
    ''' <summary>
    ''' Returns seven headers in this order: Name, Size, Created Date, Progress, Status, Private and
    ''' Locked. Widths are in pixels, and the 16-pixel columns hold the private and locked
    ''' indicators.
    ''' </summary>
    Function GenerateNodesColumns() As List(Of ColumnHeader)
        Dim lsColl As New List(Of ColumnHeader)
        Dim col_n As New ColumnHeader() With {.Text = "Name", .ColumnName = "col_Name"}
        col_n.Width.Absolute = 220
        lsColl.Add(col_n)

        Dim col_s As New ColumnHeader() With {.Text = "Size", .ColumnName = "col_Size"}
        col_s.Width.Absolute = 80
        lsColl.Add(col_s)

        Dim col_fc As New ColumnHeader() With {.Text = "Files", .ColumnName = "col_FilesCount"}
        col_fc.Width.Absolute = 50

        Dim col_fdc As New ColumnHeader() With {.Text = "Folders", .ColumnName = "col_FoldersCount"}
        col_fdc.Width.Absolute = 50

        Dim col_utd As New ColumnHeader() With {.Text = "Created Date", .ColumnName = "col_CreatedDate"}
        col_utd.Width.Absolute = 85
        lsColl.Add(col_utd)

        Dim col_ctd As New ColumnHeader() With {.Text = "Updated Date", .ColumnName = "col_UpdatedDate"}
        col_ctd.Width.Absolute = 140

        Dim col_prb As New ColumnHeader() With {.Text = "Progress", .ColumnName = "col_ProgressBar"}
        col_prb.Width.Absolute = 100
        lsColl.Add(col_prb)

        Dim col_stu As New ColumnHeader() With {.Text = "Status", .ColumnName = "col_Status"}
        col_stu.Width.Absolute = 155
        lsColl.Add(col_stu)

        Dim col_pri As New ColumnHeader() With {.Text = "Private", .ColumnName = "col_Private"}
        col_pri.Width.Absolute = 16
        lsColl.Add(col_pri)

        Dim col_lock As New ColumnHeader() With {.Text = "Locked", .ColumnName = "col_Locked"}
        col_lock.Width.Absolute = 16
        lsColl.Add(col_lock)

        Return lsColl
    End Function

    Sub SetContextMenu()
        context.Items.Add(ContextMenuItem_LoadMoreResults)
    End Sub
    ''' <summary>
    ''' Builds a new item on every call, so each strip owns a separate ToolStripMenuItem. A single
    ''' ToolStripMenuItem instance cannot sit in two strips at once.
    ''' </summary>
    Public Function ContextMenuItem_LoadMoreResults() As ToolStripMenuItem
        Dim Item As New ToolStripMenuItem
        Item.Text = "Load More Results"
        Item.Image = My.Resources.pulldown_16
        Item.BackColor = Color.White
        Item.ForeColor = Color.FromArgb(0, 122, 204)
        AddHandler Item.Click, Async Sub()

                               End Sub
        Return Item
    End Function

End Class
