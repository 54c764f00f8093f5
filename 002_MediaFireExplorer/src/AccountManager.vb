' Builds the tree nodes that show an account's public items and its recycle bin, fetching every
' listing through the shared MainForm.mdfr client. The public-items root and each public item node
' list folders first and then files. Each listing asks for up to 1000 entries of page 1, sorted by
' name ascending, and adds one PublicUrlsItemTreeNode per entry. Making an item private then calls
' InvokeDoubleClick on its parent node. The recycle bin nodes keep a StartPage counter, and "load
' more" appends the next page below the children already shown.
Partial Public Class PublicUrlsTreeNode
    Inherits DevComponents.AdvTree.Node

    Private Async Sub PopulateAsync()
        ' Clearing first means each call rebuilds the list instead of adding duplicate children.
        Me.Nodes.Clear()

        ' Add Folders FIRST
        Dim apiresponse_folders As MediafireSDK.JSON.JSON_ListFolder = Await MainForm.mdfr.Share.ListPublicFolders(String.Empty, MediafireSDK.Utilitiez.FilesOrderByEnum.name, MediafireSDK.Utilitiez.SortEnum.asc, 1000, 1)

        ' Only FoldersList is read from the folder listing; any files in that response are ignored
        ' here.
        For Each item In apiresponse_folders.response.folder_content.FoldersList
            Me.Nodes.Add(New PublicUrlsItemTreeNode(item))
        Next

        ' Add files SECOND
        Dim apiresponse_files As MediafireSDK.JSON.JSON_ListFolder = Await MainForm.mdfr.Share.ListPublicFiles(String.Empty, MediafireSDK.Utilitiez.FilesOrderByEnum.name, MediafireSDK.Utilitiez.SortEnum.asc, 1000, 1)

        ' Only FilesList is read from this response, so files always follow all folders in the
        ' tree.
        For Each item In apiresponse_files.response.folder_content.FilesList
            Me.Nodes.Add(New PublicUrlsItemTreeNode(item))
        Next

        Me.Expand()
    End Sub
End Class
Partial Public Class PublicUrlsItemTreeNode
    Inherits DevComponents.AdvTree.Node

    ''' <summary>
    ''' Lists the children of the folder given by DMeta.FolderID, while the root passes String.Empty
    ''' instead of a folder ID.
    ''' </summary>
    Private Async Sub Populate()
        ' Add Folders FIRST
        Dim apiresponse_folders As MediafireSDK.JSON.JSON_ListFolder = Await MainForm.mdfr.Share.ListPublicFolders(Me.DMeta.FolderID, MediafireSDK.Utilitiez.FilesOrderByEnum.name, MediafireSDK.Utilitiez.SortEnum.asc, 1000, 1)

        For Each item In apiresponse_folders.response.folder_content.FoldersList
            Me.Nodes.Add(New PublicUrlsItemTreeNode(item))
        Next

        ' Add files SECOND
        Dim apiresponse_files As MediafireSDK.JSON.JSON_ListFolder = Await MainForm.mdfr.Share.ListPublicFiles(Me.DMeta.FolderID, MediafireSDK.Utilitiez.FilesOrderByEnum.name, MediafireSDK.Utilitiez.SortEnum.asc, 1000, 1)

        For Each item In apiresponse_files.response.folder_content.FilesList
            Me.Nodes.Add(New PublicUrlsItemTreeNode(item))
        Next

        Me.Expand()
    End Sub

    ' CONTEXT MENU
    Private Async Sub myToolStripItem_MakePrivate_OnClick()
        ' Kind decides which ID and which privacy call are used; any other kind changes nothing,
        ' but the parent is still invoked below.
        Select Case Me.Kind
            Case ItemKindEnum.Folder
                ' Folder
                Await MainForm.mdfr.Share.ChangeFolderPrivacy(Me.DMeta.FolderID, MediafireSDK.Utilitiez.PrivacyEnum.PRIVATE)
            Case ItemKindEnum.File
                ' File
                Await MainForm.mdfr.Share.ChangeFilePrivacy(Me.FMeta.FileID, MediafireSDK.Utilitiez.PrivacyEnum.PRIVATE)
        End Select

        ' The parent can be either the root or another item node, so both types are checked; any
        ' other parent is left alone.
        If TypeOf Me.Parent Is PublicUrlsTreeNode Then
            Dim tmpparentitem As PublicUrlsTreeNode = CType(Me.Parent, PublicUrlsTreeNode)
            tmpparentitem.InvokeDoubleClick()
        End If
        If TypeOf Me.Parent Is PublicUrlsItemTreeNode Then
            Dim tmpparentitem As PublicUrlsItemTreeNode = CType(Me.Parent, PublicUrlsItemTreeNode)
            tmpparentitem.InvokeDoubleClick()
        End If
    End Sub

End Class

Partial Public Class RecycleBinTreeNode
    Inherits DevComponents.AdvTree.Node

    ' CONTEXT MENU
    Private Async Sub myToolStripItem_EmptyRecycleBin_OnClick()
        Try
            ' Children are replaced only when Empty returns True; they are rebuilt as fresh folder
            ' and file category nodes.
            If Await MainForm.mdfr.RecycleBin.Empty() Then
                Me.Nodes.Clear()
                Me.Nodes.Add(New RecycleBinFoldersTreeNode())
                Me.Nodes.Add(New RecycleBinFilesTreeNode())
            End If
        Catch ex As MediafireSDK.MediafireException
            ' Only MediafireException is caught and shown; other exceptions are not handled here.
            MsgBox(ex.Message)
        End Try
    End Sub
End Class

Partial Public Class RecycleBinFilesTreeNode
    Inherits DevComponents.AdvTree.Node

    ''' <summary>
    ''' Loads the page given by StartPage; the first argument to ListFiles is False.
    ''' </summary>
    Private Async Sub PopulateAsync()
        Me.Nodes.Clear()

        ' Add Files
        Dim apiresponse_files As MediafireSDK.JSON.JSON_ListRecycleBin = Await MainForm.mdfr.RecycleBin.ListFiles(False, Me.StartPage)

        For Each item In apiresponse_files.response.FilesList
            Me.Nodes.Add(New ItemTreeNode(item))
        Next

        Me.Expand()
    End Sub

    ' CONTEXT MENU
    Private Async Sub myToolStripItem_LoadMoreFiles_OnClick()
        Try
            ' The counter is raised before the request, so with StartPage at 1 this fetches page 2
            ' and appends it to the existing nodes.
            Me.StartPage += 1
            Dim apiresponse_more As MediafireSDK.JSON.JSON_ListRecycleBin = Await MainForm.mdfr.RecycleBin.ListFiles(False, Me.StartPage)
            For Each item In apiresponse_more.response.FilesList
                Me.Nodes.Add(New ItemTreeNode(item))
            Next
        Catch ex As MediafireSDK.MediafireException
            MsgBox(ex.Message)
        End Try
    End Sub

End Class

Partial Public Class RecycleBinFoldersTreeNode
    Inherits DevComponents.AdvTree.Node

    Private Async Sub PopulateAsync()
        Me.Nodes.Clear()

        ' Add Folders
        Dim apiresponse_folders As MediafireSDK.JSON.JSON_ListRecycleBin = Await MainForm.mdfr.RecycleBin.ListFolders(False, Me.StartPage)

        For Each item In apiresponse_folders.response.FoldersList
            ' Folder entries are built with a second constructor argument of False, unlike file
            ' entries.
            Me.Nodes.Add(New ItemTreeNode(item, False))
        Next

        Me.Expand()
    End Sub

    ' CONTEXT MENU
    Private Async Sub myToolStripItem_LoadMoreFolders_OnClick()
        Try
            ' Works like the files version: from StartPage 3 it requests page 4 and appends the
            ' folders it returns.
            Me.StartPage += 1
            Dim apiresponse_more As MediafireSDK.JSON.JSON_ListRecycleBin = Await MainForm.mdfr.RecycleBin.ListFolders(False, Me.StartPage)
            For Each item In apiresponse_more.response.FoldersList
                Me.Nodes.Add(New ItemTreeNode(item, False))
            Next
        Catch ex As MediafireSDK.MediafireException
            MsgBox(ex.Message)
        End Try
    End Sub
End Class
