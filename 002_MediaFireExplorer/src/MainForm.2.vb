' Drives the main window of a MediaFire cloud-storage browser: it keeps the account's folders and
' files in a tree list and runs the service calls behind its buttons and menus. On load the form
' fills the export menu, makes sure the LiteDB settings store holds an options record and reads it
' into opt, which is written back when the window closes. Listings go through Get_FoldersFiles,
' which turns SDK folder and file metadata into CustomsItemNode rows via the two node builders and
' remembers where Load More continues. Create, delete, copy and move call the shared client mdfr,
' log the action, then clear and relist the affected folder through RefreshAfterTaskFire, and
' service errors end in ThrowError.
Imports System.Web
Imports MediafireSDK
Imports MediafireSDK.JSON
Imports WinControls.ListView
Imports WinControls.ListView.EventArgClasses
Imports System.Windows.Forms
Imports LiteDB
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.IO
Imports System.Drawing
Imports PrireLorTech.Themes
Imports CloudsLoginAPI
Imports ExportToCloud.Enums

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents PublicAllCheckedItemsToolStripMenuItem As ToolStripButton
    Friend WithEvents MB_UploadCompressedFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' Filled at load with one entry per CloudEnum value, each entry carrying its value in Tag.
    ''' </summary>
    Friend WithEvents TSDDB_ExportTo As ToolStripDropDownButton
    Friend WithEvents B_About As System.Windows.Forms.ToolStripButton
    Friend WithEvents MB_SetPublic As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MB_SetPrivate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBoxWithTitle1 As GroupBoxWithTitle
    Friend WithEvents P_search As System.Windows.Forms.Panel
    Friend WithEvents GroupBoxWithTitle2 As GroupBoxWithTitle
    Friend WithEvents PropertyGridEx1 As System.Windows.Forms.PropertyGrid

#Region "Close - Minmize - Move Form Buttons/Functions"
#End Region

    ''' <summary>
    ''' Writes opt back to the settings database before closing, so option changes made during the
    ''' session persist; a LiteException there is only shown and the form still closes.
    ''' </summary>
    Private Sub B_close_Click(sender As Object, e As EventArgs) Handles B_close.Click
        LoadSaveDB(DBEnum.Save)
        Me.Close()
    End Sub
    Private Sub B_Minimize_Click(sender As Object, e As EventArgs) Handles B_Minimize.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub
#Region "Connect To LiteDB"
    ''' <summary>
    ''' Order matters: CreateDB runs before LoadSaveDB so the Options collection and its record
    ''' exist by the time Load reads them.
    ''' </summary>
    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Dragging the title panel moves the window, and a double click on it maximises.
        Dim myOtherDragControl As New DragControl With {.TargetControl = P_TITLE, _
                                                        .MaximiseOnDoubleClick = True}
        Me.TreeListView1.TurnoffChildrenChecksIfParentChecked = True
        ' Entries are sorted by enum name, so values B and A would list as A then B; Tag keeps the
        ' enum value so the chosen cloud can be read back from the item without parsing its text.
        For Each f As CloudEnum In [Enum].GetValues(GetType(CloudEnum)).Cast(Of CloudEnum).OrderBy(Function(el) el.ToString())
            With TSDDB_ExportTo.DropDownItems
                .Add(New ToolStripMenuItem With {.Text = f.ToString, .Tag = f, .BackColor = Color.White, .ForeColor = Color.FromArgb(0, 120, 255)})
            End With
        Next

        ' The indicator runs only around the settings setup.
        ProgressIndicator1.Start()
        CreateDB()
        LoadSaveDB(DBEnum.Load)
        ProgressIndicator1.Stop()
    End Sub
    ''' <summary>
    ''' Prepares the settings store: opening the database creates the file if it is absent, and a
    ''' default OptionsTable is inserted only when the Options collection does not exist yet, so
    ''' later starts don't add more records.
    ''' </summary>
    Sub CreateDB()
        ' A first start has no Settings folder yet; the databases are created inside it.
        IO.Directory.CreateDirectory(Application.StartupPath + "\Settings")
        Try
            Using db = New LiteDatabase(Application.StartupPath + "\Settings\mediafireDB.db")
                Dim Options = db.GetCollection(Of OptionsTable)("Options")
                If Not db.CollectionExists("Options") Then Options.Insert(New OptionsTable)
            End Using
        Catch ex As LiteException
            ' A database error is only reported; startup carries on and the following load may
            ' find nothing.
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Load replaces opt with the record whose id is 1; Save writes opt back with Update, which
    ''' matches the stored record by its id. Each call opens and disposes its own connection, so
    ''' nothing holds the file between calls.
    ''' </summary>
    Sub LoadSaveDB(ByVal Action As DBEnum)
        Try
            Using db = New LiteDatabase(Application.StartupPath + "\Settings\mediafireDB.db")
                Dim Options = db.GetCollection(Of OptionsTable)("Options")
                Select Case Action
                    Case DBEnum.Load : opt = Options.FindById(1)
                    Case DBEnum.Save : Options.Update(opt)
                End Select
            End Using
        Catch ex As LiteException
            ' On a failed Load opt keeps whatever value it had before.
            MsgBox(ex.Message)
            Exit Sub
        End Try
    End Sub
#End Region

    Private Sub TSB_Opations_Click(sender As Object, e As EventArgs) Handles TSB_Opations.Click
        Dim f As New _opations()
        If f.ShowDialog() = Windows.Forms.DialogResult.OK Then
        End If
    End Sub
    Public Shared Async Function Status(Control As Label) As Task
        Await Task.Yield()
    End Function
    ''' <summary>
    ''' Shared client behind every listing and file action on this form; it has to be assigned
    ''' before any of them runs, otherwise those calls fail on a null reference.
    ''' </summary>
    Public Shared Property mdfr As IClient
    ''' <summary>
    ''' Node for the account's root folder; refresh puts it back as the only top node after a
    ''' search, and copy or move relist from it.
    ''' </summary>
    Public Property GrandRoot As CustomsItemNode
    Public Shared Property mf_user As String
    Public Shared Property mf_pass As String
    ''' <summary>
    ''' Common error path for the service calls: stops the progress indicator, shows the message in
    ''' a box and leaves it in the status bar.
    ''' </summary>
    Public Sub ThrowError(ErrorMsg)
        ProgressIndicator1.Stop()
        MsgBox(ErrorMsg)
        Me.L_status.Text = ErrorMsg
    End Sub
#Region "Login && Refresh"
    Private Sub B_login_Click(sender As Object, e As EventArgs) Handles B_login.Click
        ' Login reuses the connect toolbar handler with the same sender and arguments.
        TSB_FILE_Connect_Click(sender, e)
    End Sub
    Private Async Sub TSB_refresh_Click(sender As Object, e As EventArgs) Handles TSB_refresh.Click
        ' The selected folder is listed again; a selected file stands for its folder, no selection for the root.
        Dim _Node As CustomsItemNode = If(TreeListView1.SelectedItems.Count = 0, GrandRoot, TreeListView1.SelectedItems(0))
        ' After a search the results stand in the tree: the account's root comes back in their place and is listed.
        If Not TreeListView1.Nodes.Contains(GrandRoot) Then
            TreeListView1.Nodes.Clear()
            TreeListView1.Nodes.Add(GrandRoot)
            _Node = GrandRoot
        End If
        If _Node._FileOrFolder = CustomsItemNode.TyPeEnum.File Then _Node = _Node.Parent
        ' Relists with chunk size 200 from chunk 1; for example, in a folder of 450 files the
        ' first 200 show and Load More is enabled for chunk 2 if the service reports more.
        Await RefreshAfterTaskFire(_Node)
    End Sub
    ''' <summary>
    ''' Clears the node's children, then lists the node again when Reload is True. With Reload
    ''' False the node is left empty.
    ''' </summary>
    Public Async Function RefreshAfterTaskFire(ByVal DestinationNode As CustomsItemNode, Optional ByVal Reload As Boolean = True) As Task

        ' Clearing first keeps the relist from adding duplicates beside the old rows, since
        ' Get_FoldersFiles only appends.
        DestinationNode.Nodes.Clear()
        If Reload Then Await Me.Get_FoldersFiles(DestinationNode, 200, 1)
    End Function
    ''' <summary>
    ''' Relists folders after a multi-item task: for COPY each destination folder is cleared and
    ''' listed again from chunk 1 with 200 files, and for MOVE the destination folders are relisted
    ''' the same way.
    ''' </summary>
    Public Async Function RefreshAfterTaskFire2(ByVal tASK As tSK, Optional ByVal SourceNode As List(Of CustomsItemNode) = Nothing, Optional ByVal DestinationNode As List(Of CustomsItemNode) = Nothing) As Task
        Select Case tASK
            Case tSK.COPY
                For Each p As CustomsItemNode In DestinationNode


                    p.Nodes.Clear()
                    If p IsNot Nothing Then
                        Await Me.Get_FoldersFiles(p, 200, 1)
                    End If

                Next
            Case tSK.MOVE
                For Each s As CustomsItemNode In SourceNode
                    SourceNode.ForEach(Sub(c)
                                           Dim TSrcParent As TreeListNode = c.Parent
                                           Do Until TSrcParent Is Nothing
                                               TSrcParent = TSrcParent.Parent
                                           Loop
                                       End Sub)
                Next
                For Each p As CustomsItemNode In DestinationNode


                    p.Nodes.Clear()

                    If p IsNot Nothing Then
                        Await Me.Get_FoldersFiles(p, 200, 1)

                    End If

                Next
        End Select
    End Function
#End Region
#Region "Create Nodes"
    ''' <summary>
    ''' Adds the folder's content under RootNode: with _Page 1 its folders (one listing of up to 1000) and
    ''' the first _Limit files; a later _Page (the SDK's chunk number, from 1) adds that chunk of files.
    ''' </summary>
    Friend Async Function Get_FoldersFiles(ByVal RootNode As CustomsItemNode, ByVal _Limit As Integer, ByVal _Page As Integer) As Task
        Try
            ' Folders come only with the first chunk, so later Load More calls never add them a
            ' second time.
            If _Page = 1 Then
                ' Folders are fetched sorted by name ascending and added before any file row.
                Dim FoldersResult As JSON_ListFolder = Await mdfr.Data.Folder(RootNode._ID).ListFolders(Nothing, Utilitiez.FoldersOrderByEnum.name, Utilitiez.SortEnum.asc, 1000, 1)
                For Each FolderItem As JSON_FolderMetadata In FoldersResult.response.folder_content.FoldersList
                    RootNode.Nodes.Add(MaKeSingleFolderNode(FolderItem))
                Next
            End If
            ' Files are sorted by name ascending and appended after the existing rows, so chunk 2
            ' lands below chunk 1.
            Dim FilesResult As JSON_ListFolder = Await mdfr.Data.Folder(RootNode._ID).ListFiles(Utilitiez.FilesFilterEnum.all, Utilitiez.FilesOrderByEnum.name, Utilitiez.SortEnum.asc, _Limit, _Page)
            For Each FileItem As JSON_FileMetadata In FilesResult.response.folder_content.FilesList
                RootNode.Nodes.Add(MaKeSingleFileNode(FileItem))
            Next
            ' Load More carries on this listing (folder, chunk size, next chunk) while the service says more remain.
            B_LoadMore.Enabled = FilesResult.response.folder_content.HasMore
            ' Example: _Limit 200, _Page 1 with more files left stores (RootNode, 200, 2); the
            ' next click lists chunk 2 and then stores chunk 3 or clears the tag. A successful
            ' listing of another folder overwrites this, so Load More follows the latest
            ' successful listing.
            B_LoadMore.Tag = If(B_LoadMore.Enabled, Tuple.Create(RootNode, _Limit, _Page + 1), Nothing)
            ' Counts are taken over every child now under the node, so they grow as each Load More
            ' chunk arrives.
            L_FoldersCount.Text = RootNode.Nodes.Cast(Of CustomsItemNode).Count(Function(n) n._FileOrFolder = CustomsItemNode.TyPeEnum.Directory)
            L_FileCount.Text = RootNode.Nodes.Cast(Of CustomsItemNode).Count(Function(n) n._FileOrFolder = CustomsItemNode.TyPeEnum.File)
        Catch ex As MediafireException
            ThrowError(ex.Message)
        End Try
        ' Runs after an error as well, showing whatever rows were added before it.
        RootNode.Expand()
    End Function
    ''' <summary>
    ''' Maps file metadata onto a row whose extra columns hold size, created date, downloads and
    ''' views, in that order.
    ''' </summary>
    Public Function MaKeSingleFileNode(ByVal itm As JSON_FileMetadata) As CustomsItemNode
        Dim fle_nod As New CustomsItemNode
        With fle_nod
            .Text = itm.name
            ._Name = itm.name
            ._Size_Str = ConvSize(itm.size)
            ._ID = itm.FileID
            ._Hash = itm.hash
            ._CreatedDate = itm.created
            ._Privacy = itm.privacy
            ._FileOrFolder = CustomsItemNode.TyPeEnum.File
            .ImageIndex = 0
            ._DownloadsCount = itm.downloads
            ._ViewsCount = itm.views
            ' A privacy of public marks the item as shared. Any other value is treated as
            ' private.
            ._Shared = itm.privacy = Utilitiez.PrivacyEnum.public
            ._SharesDirectLink = itm.links.normal_download
            ._link = itm.links.view
            ._Type = itm.filetype
            ._MediaType = itm.mimetype
            ' A missing image URL is stored as an empty string rather than null, so code reading
            ' _PreviewUrl only has to test for empty.
            If Not String.IsNullOrEmpty(itm.ImgUrl) Then ._PreviewUrl = itm.ImgUrl Else ._PreviewUrl = String.Empty
        End With
        ' Shared items are drawn in blue, all others in black.
        fle_nod.ForeColor = If(fle_nod._Shared = True, Color.FromArgb(0, 97, 213), Color.Black)
        fle_nod.SubItems.Add(fle_nod._Size_Str)
        fle_nod.SubItems.Add(fle_nod._CreatedDate)
        fle_nod.SubItems.Add(String.Format("Downloads: {0}", fle_nod._DownloadsCount))
        fle_nod.SubItems.Add(String.Format("Views: {0}", fle_nod._ViewsCount))
        Return fle_nod
    End Function
    ''' <summary>
    ''' Folder rows put subfolder and file counts where file rows put downloads and views, so the
    ''' two row kinds differ from the third extra column on.
    ''' </summary>
    Public Function MaKeSingleFolderNode(ByVal itm As JSON_FolderMetadata) As CustomsItemNode
        Dim fld_nod As New CustomsItemNode
        With fld_nod
            .Text = itm.name
            ._Name = itm.name
            ._Size_Str = ConvSize(itm.total_size)
            ._ID = itm.FolderID
            ._SubFilesCount = itm.total_files
            ._SubFoldersCount = itm.total_folders
            ._CreatedDate = itm.created
            ._Privacy = itm.privacy
            ._FileOrFolder = CustomsItemNode.TyPeEnum.Directory
            .ImageIndex = 1
            ._Shared = itm.privacy = Utilitiez.PrivacyEnum.public
        End With
        fld_nod.ForeColor = If(fld_nod._Shared = True, Color.FromArgb(0, 97, 213), Color.Black)
        fld_nod.SubItems.Add(fld_nod._Size_Str)
        fld_nod.SubItems.Add(fld_nod._CreatedDate)
        fld_nod.SubItems.Add(fld_nod._SubFoldersCount)
        fld_nod.SubItems.Add(fld_nod._SubFilesCount)
        Return fld_nod
    End Function
' Builds a node from a mixed folder/file entry (JSON_FileFolderMetadata), a type no SDK file holds; nothing calls it.
#If False Then
    Public Function MaKeSingleMixedNode(ByVal itm As JSON_FileFolderMetadata) As CustomsItemNode
        Dim mxedNode As New CustomsItemNode
        If itm.type = 0 Then '0=Folder
            With mxedNode

                .Text = itm.foldername
                ._Name = itm.foldername
                ._Size_Str = ConvSize(itm.total_size)
                ._ID = itm.folderkey
                ._SubFilesCount = itm.total_files
                ._SubFoldersCount = itm.total_folders
                ._CreatedDate = itm.created
                ._Privacy = itm.privacy
                ._FileOrFolder = CustomsItemNode.TyPeEnum.Directory
                .ImageIndex = 1
                ' Here a raw privacy value of 0 marks the item as shared.
                ._Shared = If(itm.privacy = 0, True, False)
            End With
            mxedNode.ForeColor = If(mxedNode._Shared = True, Color.FromArgb(0, 97, 213), Color.Black)
            mxedNode.SubItems.Add(mxedNode._Size_Str)
            mxedNode.SubItems.Add(mxedNode._CreatedDate)
            mxedNode.SubItems.Add(mxedNode._SubFoldersCount)
            mxedNode.SubItems.Add(mxedNode._SubFilesCount)
        End If
        ' An entry whose type is neither 0 nor 1 comes back as an empty node with no extra
        ' columns.
        If itm.type = 1 Then '1=File
            With mxedNode
                .Text = itm.filename
                ._Name = itm.filename
                ._Size_Str = ConvSize(itm.size)
                ._ID = itm.filekey
                ._Hash = itm.hash
                ._CreatedDate = itm.created
                ._Privacy = itm.privacy
                ._FileOrFolder = CustomsItemNode.TyPeEnum.File
                .ImageIndex = 0
                ._ViewsCount = itm.view
                ._Shared = If(itm.privacy = 0, True, False)
                ._Type = itm.filetype
                ._MediaType = itm.mimetype
            End With
            mxedNode.ForeColor = If(mxedNode._Shared = True, Color.FromArgb(0, 97, 213), Color.Black)
            mxedNode.SubItems.Add(mxedNode._Size_Str)
            mxedNode.SubItems.Add(mxedNode._CreatedDate)
        End If
        Return mxedNode
    End Function
#End If
    ''' <summary>
    ''' The tag is Nothing once the last chunk has been listed, so a click then does nothing.
    ''' </summary>
    Private Async Sub B_LoadMore_Click(sender As Object, e As EventArgs) Handles B_LoadMore.Click
        Dim More As Tuple(Of CustomsItemNode, Integer, Integer) = B_LoadMore.Tag
        If More IsNot Nothing Then Await Get_FoldersFiles(More.Item1, More.Item2, More.Item3)
    End Sub
#End Region
#Region "File Management"
    ''' <summary>
    ''' On a right click with a selection, the first context-menu entry takes the selected item's
    ''' text and Tag and ContextMenuStrip2 is attached; without a selection this handler assigns no
    ''' menu.
    ''' </summary>
    Private Sub TreeListView1_MouseDown(sender As Object, e As MouseEventArgs) Handles TreeListView1.MouseDown
        Try
            If TreeListView1.Nodes.Count > 0 Then
                If TreeListView1.SelectedItems.Count > 0 Then
                    If e.Button = Windows.Forms.MouseButtons.Right Then
                        TreeListView1.SelectedItems.Item(0).Selected = True
                        TheSelectedNodeNameToolStripMenuItem.Text = TreeListView1.SelectedItems.Item(0).Text
                        TheSelectedNodeNameToolStripMenuItem.Tag = TreeListView1.SelectedItems.Item(0).Tag
                        TreeListView1.ContextMenuStrip = ContextMenuStrip2
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Async Sub TreeListView1_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles TreeListView1.MouseDoubleClick
        ' A folder (or the root) opens: its content is listed again under it.
        If TreeListView1.SelectedItems.Count = 0 Then Return
        Dim _Node As CustomsItemNode = TreeListView1.SelectedItems(0)
        If _Node._FileOrFolder = CustomsItemNode.TyPeEnum.File Then Return
        ' Clearing first keeps the relist from duplicating the rows already shown.
        _Node.Nodes.Clear()
        ' Uses the configured LimitResults as chunk size, whereas refresh uses a fixed 200.
        Await Get_FoldersFiles(_Node, ReadOnlySettings.opt.LimitResults, 1)
    End Sub
    Private Async Sub MB_CreateNewFolder_Click(sender As Object, e As EventArgs) Handles MB_CreateNewFolder.Click
        If TreeListView1.SelectedItems.Count = 0 Then Return
        Dim _Node As CustomsItemNode = TreeListView1.SelectedItems(0)
        ' A selected file stands for the folder that holds it.
        If _Node._FileOrFolder = CustomsItemNode.TyPeEnum.File Then _Node = _Node.Parent
        Using F As New _CreateNewFolder
            ' Prefills a random six-character name that the user can keep or edit.
            F.T_NewFolderName.Text = ISisFunctions.GenerateRandomString.RandomString10Chart(6)
            ' Cancel leaves without any service call, and Using still disposes the dialog.
            If F.ShowDialog() <> DialogResult.OK Then Return
            Try
                Await mdfr.Data.Folder(_Node._ID).Create(F.T_NewFolderName.Text, True)
                ' The log entry is written only after Create has succeeded.
                FuncCore.Logging(LoggingTable.LoggingEnum.Create, F.T_NewFolderName.Text)
                ' The new folder appears through the reload of its parent.
                Await RefreshAfterTaskFire(_Node)
            Catch ex As MediafireException
                ThrowError(ex.Message)
            End Try
        End Using
    End Sub
    ''' <summary>
    ''' Trashes the selected file or folder after a Yes/No prompt, picking the file or folder
    ''' endpoint from the node's type; anything but Yes cancels.
    ''' </summary>
    Private Async Sub MB_Delete_Click(sender As Object, e As EventArgs) Handles MB_Delete.Click
        If TreeListView1.SelectedItems.Count = 0 Then Return
        Dim _Node As CustomsItemNode = TreeListView1.SelectedItems(0)
        If MessageBox.Show($"Are you sure about trashing [{_Node.Text}] . ?", "Deleting", MessageBoxButtons.YesNo) <> DialogResult.Yes Then Exit Sub
        Try
            If _Node._FileOrFolder = CustomsItemNode.TyPeEnum.File Then Await mdfr.Data.File(_Node._ID).Trash() Else Await mdfr.Data.Folder(_Node._ID).Trash()
            L_status.Text = String.Format("<{0}> Deleted", _Node.Text)
            FuncCore.Logging(LoggingTable.LoggingEnum.Delete, L_status.Text)
            ' The node is removed only after Trash returns.
            _Node.Parent.Nodes.Remove(_Node)
        Catch ex As MediafireException
            ThrowError(ex.Message)
        End Try
    End Sub
    Private Sub DeleteAllCheckedItems_Click(sender As Object, e As EventArgs) Handles DeleteAllCheckedItems.Click
        DeleteCheckedItems(sender, e)
    End Sub


#End Region
#Region "Drag And Drop in ListView"
    ''' <summary>
    ''' Menu Move and Copy share one routine; the enum value picks the service call and also names
    ''' the log entry.
    ''' </summary>
    Private Async Sub MB_Move_Click(sender As Object, e As EventArgs) Handles MB_Move.Click
        Await CopyOrMoveSelected(LoggingTable.LoggingEnum.Move)
    End Sub
    Private Async Sub MB_Copy_Click(sender As Object, e As EventArgs) Handles MB_Copy.Click
        Await CopyOrMoveSelected(LoggingTable.LoggingEnum.Copy)
    End Sub
    ''' <summary>
    ''' Copies or moves the selected item to the folder chosen in _Folders, then reloads the tree from the root.
    ''' </summary>
    Private Async Function CopyOrMoveSelected(Tsk As LoggingTable.LoggingEnum) As Task
        If TreeListView1.SelectedItems.Count = 0 Then Return
        Dim _Node As CustomsItemNode = TreeListView1.SelectedItems(0)
        Using F As New _Folders
            ' For a move the dialog title reads "MoveTo..".
            F.L_apptitle.Text = Tsk.ToString() & "To.."
            If F.ShowDialog() <> DialogResult.OK Then Return
            ' The value chosen in the dialog goes to the SDK as the destination folder id.
            Dim TheFolderID = F.TheSelectedNode
            Dim IsFile = _Node._FileOrFolder = CustomsItemNode.TyPeEnum.File
            Try
                If Tsk = LoggingTable.LoggingEnum.Move Then
                    If IsFile Then Await mdfr.Data.File(_Node._ID).Move(TheFolderID) Else Await mdfr.Data.Folder(_Node._ID).Move(TheFolderID)
                Else
                    If IsFile Then Await mdfr.Data.File(_Node._ID).Copy(TheFolderID) Else Await mdfr.Data.Folder(_Node._ID).Copy(TheFolderID)
                End If
                L_status.Text = String.Format("<{0}> {1} done", _Node.Text, Tsk)
                FuncCore.Logging(Tsk, L_status.Text)
                ' Relisting from the root resets the tree to its first level, since source and
                ' destination may both sit deep in it; expanded subfolders collapse.
                Await RefreshAfterTaskFire(GrandRoot, True)
            Catch ex As MediafireException
                ThrowError(ex.Message)
            End Try
        End Using
    End Function
    ''' <summary>
    ''' A drop on a file does nothing; a drop on a folder opens a small menu offering Copy or Move
    ''' for all dragged items.
    ''' </summary>
    Private Sub TreeListView1_ItemDrop(sender As Object, e As TreeListViewItemDropEventArgs) Handles TreeListView1.ItemDrop
        Dim droppedNodes = e.Item.Cast(Of CustomsItemNode).ToList
        Dim targetNode As CustomsItemNode = e.TargetNode
        If targetNode._FileOrFolder = CustomsItemNode.TyPeEnum.File Then Exit Sub
        Dim dropMenu As New ColoredContextMenuStrip With {.ShowImageMargin = False, _
                                                          .ThinklessColor = Color.FromArgb(21, 205, 114), _
                                                          .TrackingColor = Color.FromArgb(99, 221, 161)}
        Dim copyItem As New ToolStripMenuItem With {.Text = "Copy", _
                                                  .BackColor = Color.FromArgb(248, 250, 254), _
                                                  .ForeColor = Color.FromArgb(80, 142, 245)}
        Dim moveItem As New ToolStripMenuItem With {.Text = "Move", _
                                                  .BackColor = Color.FromArgb(248, 250, 254), _
                                                  .ForeColor = Color.FromArgb(80, 142, 245)}
        ' Copies run one after another; an error stops the remaining items and skips the refresh,
        ' while items already copied stay copied and logged.
        AddHandler copyItem.Click, Async Sub()
                                       Try
                                           For Each n In droppedNodes
                                               If n._FileOrFolder = CustomsItemNode.TyPeEnum.File Then Await mdfr.Data.File(n._ID).Copy(targetNode._ID) Else Await mdfr.Data.Folder(n._ID).Copy(targetNode._ID)
                                               L_status.Text = String.Format("<{0}> Copied to: <{1}>", n.Text, targetNode.Text)
                                               FuncCore.Logging(LoggingTable.LoggingEnum.Copy, L_status.Text)
                                           Next
                                           ' Only the target is relisted, since copying leaves the
                                           ' sources where they are.
                                           Await RefreshAfterTaskFire(targetNode)
                                       Catch ex As MediafireException
                                           ThrowError(ex.Message)
                                       End Try
                                   End Sub
        AddHandler moveItem.Click, Async Sub()
                                       ' Each item is confirmed and moved on its own; a refusal or an error stops the rest.
                                       For Each n In droppedNodes
                                           If Not Await TreeListView1_BeforeNodeDrop(n, targetNode) Then Exit For
                                       Next
                                   End Sub
        dropMenu.Items.Add(copyItem)
        dropMenu.Items.Add(moveItem)
        dropMenu.Show(Me.TreeListView1, e.MousePosition)

    End Sub
#End Region
#Region "DownLoad Shared Links (Direct Link) With Internet Download Manager"

#End Region
    Private Sub CopyAllCheckedItems_Click(sender As Object, e As EventArgs) Handles CopyAllCheckedItems.Click
        CopyCheckedItems(sender, e)
    End Sub
    Private Sub MoveAllCheckedItems_Click(sender As Object, e As EventArgs) Handles MoveAllCheckedItems.Click
        MoveCheckedItems(sender, e)
    End Sub
End Class
