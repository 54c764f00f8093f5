' Shows a MediaFire file or folder as an AdvTree node whose children load page by page under a
' file filter. Both constructors store the metadata in DMeta and Tag, show its PrimaryDisplay as
' the text and keep the filter in SelectedType so that child nodes inherit it. L_ListFolders reads
' the page from B_LoadMore.Tag, appends subfolders and filtered files as new nodes, then advances
' or resets that page counter.
Imports MediafireSDK
Imports MediafireSDK.JSON
Imports MediafireSDK.Utilitiez
Partial Public Class FilteredItemTreeNode
    Inherits DevComponents.AdvTree.Node

    Dim f As New JSON.JSON_File_basic
    Dim fol As New JSON.JSON_Folder_basic
    Dim DMeta As DataMetaInfo
    Sub New(meta As JSON.JSON_File_basic, ft As FilesFilterEnum)
        InitializeComponent()
        Me.DMeta = meta
        Me.SelectedType = ft
        Me.Text = meta.PrimaryDisplay
        Me.Tag = meta
        Me.AlwaysDisplayEditor = True
    End Sub
    Sub New(meta As JSON.JSON_Folder_basic, ft As FilesFilterEnum)
        InitializeComponent()

        Me.DMeta = meta
        Me.SelectedType = ft
        Me.Text = meta.PrimaryDisplay
        Me.Tag = meta
        Me.AlwaysDisplayEditor = True
    End Sub

    Private Async Sub L_ListFolders(sender As Object, e As EventArgs)

        Dim FF As [Nullable](Of FoldersFilterEnum) = Nothing
        Dim ff_ As JSON_ListFolder = Await MainForm.mdfr.Data.Folder(DMeta.FolderID).ListFolders(FF, FoldersOrderByEnum.None, SortEnum.asc, 1000, CInt(B_LoadMore.Tag))
        For Each dfol As JSON_Folder_basic In ff_.response.folder_content.FoldersList
            Me.Nodes.Add(New FilteredItemTreeNode(dfol, SelectedType))
        Next

        ' The files request reuses the folder request's page number, and only this response's
        ' HasMore decides whether the counter advances; existing children are never cleared first.
        Dim f_ As JSON_ListFolder = Await MainForm.mdfr.Data.Folder(DMeta.FolderID).ListFiles(SelectedType, FilesOrderByEnum.None, SortEnum.asc, ReadOnlySettings.opt.LimitResults, CInt(B_LoadMore.Tag))
        For Each dfile As JSON_File_basic In f_.response.folder_content.FilesList
            Me.Nodes.Add(New FilteredItemTreeNode(dfile, SelectedType))
        Next
        If f_.response.folder_content.HasMore = True Then
            B_LoadMore.Enabled = True
            B_LoadMore.Tag += 1
        Else
            B_LoadMore.Enabled = False
            B_LoadMore.Tag = 1
        End If

        Me.Expand()
    End Sub
End Class
