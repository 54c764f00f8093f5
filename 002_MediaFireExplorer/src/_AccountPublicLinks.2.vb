' Shows the account's public folders as a tree and the public files of an expanded folder in a
' grid, where a file can be made private. Shown adds a root Home node and fills its subfolders
' through GetFolders. Expanding a node clears the grid and loads the first chunk of files through
' GetFiles, which stores the node and the next chunk number in B_loadMore.Tag for B_loadMore_Click
' to use. ProgressIndicator1 is started before and stopped after each awaited call.
Imports MediafireSDK

Partial Public Class _AccountPublicLinks

    Private Sub _AccountPublicLinks_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim d As New DeQmaTechThemeBase.DragControl
        d.TargetControl = P_TITLE
        d.MaximiseOnDoubleClick = False
    End Sub

    Private Async Sub _AccountPublicLinks_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ProgressIndicator1.Start()
        Dim n As New DeQmaTechThemeBase.TreeView.VistaTreeView.VistaNode
        n.Text = "Home"
        ' The root carries an empty ID, which GetFolders and GetFiles pass on as the folder key.
        n._ID = String.Empty
        VistaTreeView1.Nodes.Add(n)
        Await GetFolders(n)
        n.Toggle()
        ProgressIndicator1.Stop()
    End Sub

    Private Sub VistaTreeView1_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles VistaTreeView1.AfterSelect

    End Sub

    Private Async Function GetFolders(Node As DeQmaTechThemeBase.TreeView.VistaTreeView.VistaNode) As Task
        ' Subfolders come sorted by name ascending, with 1000 as the requested chunk size.
        Dim x = Await MainForm.mdfr.Share.ListPublicFolders(Node._ID, MediafireSDK.utilitiez.FilesOrderByEnum.NAME, MediafireSDK.utilitiez.SortEnum.ASC, 1000)
        ' Shown and each opening list the node again: the new list replaces the old.
        Node.Nodes.Clear()
        Dim i As MediafireSDK.JSON.JSON_FolderMetadata
        For Each i In x.response.folder_content.FoldersList
            Dim co_node As New DeQmaTechThemeBase.TreeView.VistaTreeView.VistaNode
            co_node.Text = i.name
            co_node._ID = i.FolderID
            Node.Nodes.Add(co_node)
            co_node.ImageIndex = 0
        Next
    End Function

    Private Async Function GetFiles(Node As DeQmaTechThemeBase.TreeView.VistaTreeView.VistaNode, Optional Page As Integer = 1) As Task
        ' Rows are appended, not replaced: callers decide whether to clear, so NodeExpanded starts
        ' fresh while load more adds to the list.
        Dim x = Await MainForm.mdfr.Share.ListPublicFiles(Node._ID, MediafireSDK.utilitiez.FilesOrderByEnum.NAME, MediafireSDK.utilitiez.SortEnum.ASC, 1000, Page)
        Dim i As MediafireSDK.JSON.JSON_FileMetadata
        For Each i In x.response.folder_content.FilesList
            Dim ShareRow = New DataGridViewShareRowEX(i)
            DataGridView1.Rows.Add(ShareRow)
        Next
        B_LinksCount.Text = DataGridView1.Rows.Count
        ' Continue loading carries on this listing (node, next chunk) while the service says more remain.
        B_loadMore.Enabled = x.response.folder_content.HasMore
        ' After chunk 1 the Tag holds (node, 2); the click passes these to GetFiles, which then
        ' stores (node, 3).
        B_loadMore.Tag = Tuple.Create(Node, Page + 1)
    End Function

    Private Async Sub B_loadMore_Click(sender As Object, e As EventArgs) Handles B_loadMore.Click
        Dim More As Tuple(Of DeQmaTechThemeBase.TreeView.VistaTreeView.VistaNode, Integer) = B_loadMore.Tag
        ProgressIndicator1.Start()
        Await GetFiles(More.Item1, More.Item2)
        ProgressIndicator1.Stop()
    End Sub

    Private Async Sub VistaTreeView1_NodeExpanded(sender As Object, e As DeQmaTechThemeBase.TreeView.VistaTreeView.VistaTreeEventArgs) Handles VistaTreeView1.NodeExpanded
        ' Clearing here means the grid shows only the newly expanded folder's files.
        DataGridView1.Rows.Clear()
        ProgressIndicator1.Start()
        Dim n As DeQmaTechThemeBase.TreeView.VistaTreeView.VistaNode = e.Node
        Await GetFiles(n)
        ProgressIndicator1.Stop()

    End Sub

    Private Async Sub VistaTreeView1_OpeningNode(sender As Object, e As DeQmaTechThemeBase.TreeView.VistaTreeView.VistaTreeEventArgs) Handles VistaTreeView1.OpeningNode
        Dim n As DeQmaTechThemeBase.TreeView.VistaTreeView.VistaNode = e.Node
        ProgressIndicator1.Start()
        n.Nodes.Clear()
        Await GetFolders(n)
        ProgressIndicator1.Stop()
    End Sub

    Private Async Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
        ' The cast holds because GetFiles adds every row as DataGridViewShareRowEX.
        Dim row As DataGridViewShareRowEX = DataGridView1.Rows(e.RowIndex)
        ' Clicks in any other column do nothing.
        If e.ColumnIndex = DataGridView1.Columns("Col_UnPublic").Index Then
            ProgressIndicator1.Start()
            Try
                Await MainForm.mdfr.Share.ChangeFilePrivacy(row._ID, MediafireSDK.utilitiez.PrivacyEnum.PRIVATE)
                ProgressIndicator1.Stop()
                ' The row is removed and the count refreshed only after the privacy change
                ' succeeds; on a MediafireException the row stays and the message goes to
                ' MainForm.ThrowError.
                DataGridView1.Rows.RemoveAt(row.Index)
                B_LinksCount.Text = DataGridView1.Rows.Count
            Catch ex As MediafireSDK.MediafireException
                ProgressIndicator1.Stop()
                MainForm.ThrowError(ex.Message)
            End Try
        End If
    End Sub
End Class
