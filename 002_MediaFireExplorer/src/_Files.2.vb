' Reloads the tree with the first page of folders and then the first page of files for the empty
' folder key. Each item is wrapped in a FilteredItemTreeNode carrying the type filter chosen in
' TSCBox_Types. The load-more button's Tag keeps the next page number for later requests.
Imports System.Runtime.CompilerServices
Imports MediafireSDK
Partial Public Class _Files

    Private Async Sub LoadRootItems()
        Try
            ' The tree is cleared first, so a reload never duplicates nodes.
            TreeviewFilesAdv1.Nodes.Clear()
            ' Folders are requested with a fixed page size of 1000 and added before files, so they
            ' appear first.
            Dim FoldersResult = Await MainForm.mdfr.Data.Folder(String.Empty).ListFolders(Nothing, Utilitiez.FoldersOrderByEnum.name, Utilitiez.SortEnum.asc, 1000, 1)
            For Each FolderItem In FoldersResult.response.folder_content.FoldersList
                ' The combo box's selected index is cast directly to FilesFilterEnum, so its item
                ' order must match the enum order.
                TreeviewFilesAdv1.Nodes.Add(New FilteredItemTreeNode(FolderItem, CType(TSCBox_Types.SelectedIndex, Utilitiez.FilesFilterEnum)))
            Next
            ' The file page size comes from the LimitResults setting.
            Dim FilesResult = Await MainForm.mdfr.Data.Folder(String.Empty).ListFiles(CType(TSCBox_Types.SelectedIndex, Utilitiez.FilesFilterEnum), Utilitiez.FilesOrderByEnum.name, Utilitiez.SortEnum.asc, ReadOnlySettings.opt.LimitResults, 1)
            For Each FileItem In FilesResult.response.folder_content.FilesList
                TreeviewFilesAdv1.Nodes.Add(New FilteredItemTreeNode(FileItem, CType(TSCBox_Types.SelectedIndex, Utilitiez.FilesFilterEnum)))
            Next
            ' Only the file listing's HasMore is checked. Tag becomes 2 (the next page) when more
            ' files exist, otherwise it stays 1 and the button is disabled.
            If FilesResult.response.folder_content.HasMore Then
                LoadMoreButton1.Enabled = True
                LoadMoreButton1.Tag = 2
            Else
                LoadMoreButton1.Enabled = False
                LoadMoreButton1.Tag = 1
            End If
        Catch ex As MediafireException
            MsgBox(ex.Message)
        End Try
    End Sub
End Class
