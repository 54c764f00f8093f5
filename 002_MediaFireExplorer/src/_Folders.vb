' Fills folder trees from MediaFire listings. LoadNodes makes P_TITLE a drag handle and adds one
' root node. It fills that node with the top-level folders by requesting the empty folder ID, up
' to 1000 in a single page. L_ListFolders pages through the subfolders of DMeta.FolderID and uses
' LoadMoreButton.Tag as the page counter. Both show a MediafireException message in a message box
' and still expand the node.
Imports MediafireSDK
Imports MediafireSDK.Utilitiez
Partial Public Class _Folders
    Private Async Sub L_ListFolders(sender As Object, e As EventArgs)
        Dim FF As [Nullable](Of FoldersFilterEnum) = Nothing
        Try
            Dim JSON_ListFolder As JSON.JSON_ListFolder = Await MainForm.mdfr.Data.Folder(DMeta.FolderID).ListFolders(FF, FoldersOrderByEnum.None, SortEnum.asc, ReadOnlySettings.opt.LimitResults, CInt(LoadMoreButton.Tag))
            ' Page 1 or lower replaces the existing children, and later pages append. After page 1
            ' reports HasMore, the Tag becomes 2, so the next call adds page 2 below page 1.
            If CInt(LoadMoreButton.Tag) <= 1 Then Me.Nodes.Clear()
            For Each dfol As JSON.JSON_Folder_basic In JSON_ListFolder.response.folder_content.FoldersList
                Me.Nodes.Add(New ItemTreeNode(dfol, True))
            Next
            If JSON_ListFolder.response.folder_content.HasMore = True Then
                LoadMoreButton.Enabled = True
                LoadMoreButton.Tag += 1
            Else
                LoadMoreButton.Enabled = False
                LoadMoreButton.Tag = 1
            End If
        Catch ex As MediafireException
            MsgBox(ex.Message)
        End Try

        Me.Expand()
    End Sub
    Private Async Sub LoadNodes()
        Dim ctrl As New DragControl
        ctrl.TargetControl = P_TITLE
        ctrl.MaximiseOnDoubleClick = False
        Dim FF As [Nullable](Of FoldersFilterEnum) = Nothing

            Dim n As New DataTreeNode(True)
            TreeviewFoldersAdv1.Nodes.Add(n)
            Try
                Dim JSON_ListFolder As JSON.JSON_ListFolder = Await MainForm.mdfr.Data.Folder(String.Empty).ListFolders(FF, FoldersOrderByEnum.None, SortEnum.asc, 1000, 1)
                For Each dfol As JSON.JSON_Folder_basic In JSON_ListFolder.response.folder_content.FoldersList
                    n.Nodes.Add(New ItemTreeNode(dfol, True))
                Next
            Catch ex As MediafireException
                MsgBox(ex.Message)
            End Try

        n.Expand()
    End Sub

End Class
