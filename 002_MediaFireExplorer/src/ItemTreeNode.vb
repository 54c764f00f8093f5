' Represents one cloud folder or one cloud file as a row in an advanced tree; the constructor
' overload decides which metadata the node holds and which context menu it gets. A folder node
' loads its children on double-click through GetFilesFolders, which builds child ItemTreeNode rows
' for subfolders and lets the file list add file rows, while LoadMore places a further page of
' results next to the node. Menu actions call the API helpers and then RefreshParent, which
' replays the parent's double-click so the parent reloads and rebuilds its rows from fresh
' metadata. Transfers report into the row's hosted progress bar and StatusCell, and the per-node
' DownCancel item cancels the running download or update.
Imports DevComponents.AdvTree
Imports DevComponents.DotNetBar
Imports DevComponents.Editors
Imports MediafireSDK.JSON
Imports MediafireSDK
Imports System.Threading
Imports DeQmaTechThemeBase.ProgressBar
Imports FuncCore
Imports ExportToCloud
Imports System.IO
Imports UploadMagnet
Imports System.Text

Public Class ItemTreeNode
    Inherits DevComponents.AdvTree.Node
    'Folder
    Private Foldercontext As New ContextMenuStrip With {.BackColor = Color.White}
    'File
    Private Filecontext As New ContextMenuStrip With {.BackColor = Color.White}
    ''' <summary>
    ''' Starts disabled and is enabled by GetFilesFolders when the listing reports more folders. Its
    ''' Tag holds the folder revision that LoadMore reads back with CInt, so it must stay
    ''' convertible to an integer; it starts at 1.
    ''' </summary>
    Public LoadMoreButton As New ToolStripMenuItem With {.Text = "LoadMoreResults", .Enabled = False, .Tag = 1, .Image = My.Resources.pulldown_16, .BackColor = Color.White, .ForeColor = Color.FromArgb(0, 122, 204)}
    ''' <summary>
    ''' One cell instance per node, added as the last cell of file rows and of folder rows built
    ''' without _NoFiles. The progress callbacks write transfer text to this field directly instead
    ''' of looking the cell up by index.
    ''' </summary>
    Public StatusCell As New DevComponents.AdvTree.Cell With {.Text = "Idle", .Name = "Status"}
    ''' <summary>
    ''' Set from _NoFiles; when True the folder row shows a radio button and gets no size, date,
    ''' progress or status cells.
    ''' </summary>
    Private Property NoFiles As Boolean
    ''' <summary>
    ''' Builds a folder row. Example: a folder named Docs with total_files 12, file_count 3,
    ''' total_folders 4 and folder_count 1 is shown as Docs followed by (F:12/3 D:4/1) in silver,
    ''' using the tree's text markup. With _NoFiles True no extra cells exist, so code that reads
    ''' Cells(3) must not run on such a node.
    ''' </summary>
    Sub New(ByVal _meta As JSON_FolderMetadata, Optional ByVal _NoFiles As Boolean = False)
        'Folder
        Me.Kind = KindEnum.Dir
        Me.DMeta = _meta
        Me.Text = $"{_meta.name} <font color=""Silver"">(F:{_meta.total_files}/{_meta.file_count} D:{_meta.total_folders}/{_meta.folder_count})</font>"
        Me.NoFiles = _NoFiles
        If _NoFiles Then Me.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.Style = New ElementStyle With {.Font = New Font("Segoe UI", 10),
                                          .TextColor = Color.FromArgb(0, 97, 213)}
        Me.Image = My.Resources.folder16
        Me.Tooltip = FolderToolTip(_meta)
        Me.CheckBoxVisible = True
        If Not _NoFiles Then
            ' NodesColumns sets the header for this folder's children, so these five columns line
            ' up with the cells each child row adds: name in the node's own text cell, then size,
            ' created date, progress and status.
            GenerateNodesColumns.ForEach(Sub(sh) Me.NodesColumns.Add(sh))
            Me.Cells.Add(New DevComponents.AdvTree.Cell With {.Text = ConvSize(_meta.total_size)})
            Me.Cells.Add(New DevComponents.AdvTree.Cell With {.Text = _meta.created_utc})
            ' Each row gets its own SegmentProgressBar hosted in this cell; because Cells(0) is
            ' the node's text cell, this one is Cells(3), which is the index the progress
            ' callbacks cast. DownCancel is a field initializer and has already run, so
            ' GetSegmentProgressBarControl can add it to the bar's menu here.
            Me.Cells.Add(New DevComponents.AdvTree.Cell With {.Text = "Progress bar", .Name = "ProgressBar", .HostedControl = GetSegmentProgressBarControl()})
            Me.Cells.Add(StatusCell)
        End If
        SetFolderContextMenu() 'Setting Folder Context Menu
        Me.ContextMenu = Foldercontext
        ' Each double-click, including those replayed by InvokeDoubleClick from a child's
        ' RefreshParent, starts its own fetch; the tree does not wait for the Async Sub to finish.
        AddHandler Me.NodeDoubleClick, Async Sub()
                                           Await GetFilesFolders()
                                       End Sub
        ' LoadMore runs only from this menu item, which stays disabled until GetFilesFolders finds
        ' more folders.
        AddHandler LoadMoreButton.Click, Async Sub()
                                             Await LoadMore()
                                         End Sub

    End Sub

    ''' <summary>
    ''' Builds a file row: size, created date, progress bar and status fill Cells(1) to Cells(4) in
    ''' that order, matching the columns the parent folder defines. Private files get a pale tinted
    ''' background; for any other privacy value BackColor receives Nothing, which for a Color is
    ''' Color.Empty and leaves the default look.
    ''' </summary>
    Sub New(ByVal _meta As JSON_FileMetadata)
        'File
        Me.Kind = KindEnum.File
        Me.FMeta = _meta
        Me.Text = _meta.name
        Me.Image = My.Resources.document16
        Me.CheckBoxVisible = True
        Me.Style = New ElementStyle With {.Font = New Font("Segoe UI", 10),
                                          .TextColor = Color.FromArgb(0, 97, 213),
                                          .BackColor = If(_meta.privacy = Utilitiez.PrivacyEnum.private, Color.FromArgb(253, 247, 247), Nothing)}
        Me.Tooltip = FileToolTip(_meta)
        Me.Cells.Add(New DevComponents.AdvTree.Cell With {.Text = ConvSize(_meta.size)})
        Me.Cells.Add(New DevComponents.AdvTree.Cell With {.Text = _meta.created_utc})
        Me.Cells.Add(New DevComponents.AdvTree.Cell With {.Text = "Progress bar", .Name = "ProgressBar", .HostedControl = GetSegmentProgressBarControl()})
        Me.Cells.Add(StatusCell)
        SetFileContextMenu() 'Setting File Context Menu
        Me.ContextMenu = Filecontext
    End Sub

    ''' <summary>
    ''' Set only by the folder constructor; file nodes leave it Nothing, so the folder menu handlers
    ''' that read DMeta.folderkey depend on this node being a folder.
    ''' </summary>
    Public Property DMeta As JSON_FolderMetadata

    ''' <summary>
    ''' Set only by the file constructor; folder nodes leave it Nothing, and every file menu handler
    ''' reads it.
    ''' </summary>
    Public Property FMeta As JSON_FileMetadata

    ''' <summary>
    ''' Dir for nodes built from folder metadata and File for nodes built from file metadata; it
    ''' tells callers which of DMeta and FMeta is filled.
    ''' </summary>
    Public Property Kind As KindEnum

    ''' <summary>
    ''' Replays the node's double-click, and so a reload of its children, only while NoTasks()
    ''' returns True; otherwise the request is dropped, not queued for later.
    ''' </summary>
    Public Sub InvokeDoubleClick()
        If NoTasks() Then
            Me.InvokeNodeDoubleClick(Me, Nothing)
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Each line pairs a total with a direct count, e.g. SubFiles: 12/3 for total_files 12 and
    ''' file_count 3; AppendLine leaves a trailing line break in the tooltip.
    ''' </summary>
    Public Function FolderToolTip(ByVal meta As JSON_FolderMetadata) As String
        Dim SB As New StringBuilder
        SB.AppendLine($"SubFiles: {meta.total_files}/{meta.file_count}")
        SB.AppendLine($"SubFolders: {meta.total_folders}/{meta.folder_count}")
        SB.AppendLine($"CreatedDate: {meta.created_utc}")
        Return SB.ToString
    End Function
    ''' <summary>
    ''' Four labelled lines; a value that is Nothing interpolates as an empty string, so the label
    ''' still appears with nothing after it.
    ''' </summary>
    Public Function FileToolTip(ByVal meta As JSON_FileMetadata) As String
        Dim SB As New StringBuilder
        SB.AppendLine($"Hash: {meta.hash}")
        SB.AppendLine($"Description: {meta.description}")
        SB.AppendLine($"Downloads: {meta.downloads}")
        SB.AppendLine($"Views: {meta.views}")
        Return SB.ToString
    End Function

    ''' <summary>
    ''' The order of Items.Add is the on-screen order: load more, the Upload submenu, the privacy
    ''' pair, create, rename, move, copy, trash, a separator, then the check-children toggle. Each
    ''' builder function returns a new item whose click handler is bound to this node.
    ''' </summary>
    Sub SetFolderContextMenu() 'Setting Folder Context Menu
        Foldercontext.Items.Add(LoadMoreButton)
        Dim UploadMenu As New ToolStripMenuItem With {.Text = "Upload...", .Image = My.Resources.uploadtothecloud_16, .BackColor = Color.White, .ForeColor = Color.FromArgb(0, 122, 204)}
        UploadMenu.DropDownItems.Add(FolderContextMenuItem_Upload)
        UploadMenu.DropDownItems.Add(FolderContextMenuItem_UploadMultiple)
        UploadMenu.DropDownItems.Add(FolderContextMenuItem_UploadDir)
        UploadMenu.DropDownItems.Add(FolderContextMenuItem_UploadCompressed)
        Foldercontext.Items.Add(UploadMenu)
        Foldercontext.Items.Add(FolderContextMenuItem_SetPublic)
        Foldercontext.Items.Add(FolderContextMenuItem_SetPrivate)
        Foldercontext.Items.Add(FolderContextMenuItem_Create)
        Foldercontext.Items.Add(FolderContextMenuItem_Rename)
        Foldercontext.Items.Add(FolderContextMenuItem_Move)
        Foldercontext.Items.Add(FolderContextMenuItem_Copy)
        Foldercontext.Items.Add(FolderContextMenuItem_Delete)
        Foldercontext.Items.Add(New ToolStripSeparator With {.BackColor = Color.White})
        Dim CheckSubsItem As ToolStripMenuItem = ContextMenuItem_CheckSubs()
        Foldercontext.Items.Add(CheckSubsItem)
        ' Enabled is recomputed every time the menu opens, so the toggle is greyed out while the
        ' folder has no child nodes, e.g. before its first double-click; IndexOf finds the same
        ' item instance added just above.
        AddHandler Foldercontext.Opening, Sub()
                                              Foldercontext.Items(Foldercontext.Items.IndexOf(CheckSubsItem)).Enabled = Me.HasChildNodes
                                          End Sub

    End Sub
    Function FolderContextMenuItem_Upload() As ToolStripMenuItem
        Dim x As New ToolStripMenuItem With {.Text = "Upload", .Image = My.Resources.uploadtothecloud_16, .BackColor = Color.White, .ForeColor = Color.FromArgb(0, 122, 204)}
        ' Files are uploaded one after another, each awaited before the next starts, and the
        ' parent is reloaded once after the whole batch. Dismissing the dialog does nothing.
        AddHandler x.Click, Async Sub()
                                Dim ofp As New OpenFileDialog With {.Multiselect = True, .ValidateNames = True, .CheckFileExists = True, .CheckPathExists = True, .Title = "Upload", .Filter = My.Settings.FileFilters}
                                If ofp.ShowDialog = Windows.Forms.DialogResult.OK Then
                                    For Each filename As String In ofp.FileNames
                                        Dim fn As String = filename
                                        Await POST_UploadFile(fn, DMeta.folderkey)
                                    Next
                                    Me.RefreshParent()
                                End If
                            End Sub
        Return x
    End Function

    ''' <summary>
    ''' Same flow as FolderContextMenuItem_Upload; only the dialog title differs.
    ''' </summary>
    Function FolderContextMenuItem_UploadMultiple() As ToolStripMenuItem
        Dim x As New ToolStripMenuItem With {.Text = "Upload Multiple", .Image = My.Resources.uploadtothecloud_16, .BackColor = Color.White, .ForeColor = Color.FromArgb(0, 122, 204)}
        AddHandler x.Click, Async Sub()
                                Dim ofp As New OpenFileDialog With {.Multiselect = True, .ValidateNames = True, .CheckFileExists = True, .CheckPathExists = True, .Title = "Upload Multiple", .Filter = My.Settings.FileFilters}
                                If ofp.ShowDialog = Windows.Forms.DialogResult.OK Then
                                    For Each filename As String In ofp.FileNames
                                        Dim fn As String = filename
                                        Await POST_UploadFile(fn, DMeta.folderkey)
                                    Next
                                    Me.RefreshParent()
                                End If
                            End Sub
        Return x
    End Function
    Function FolderContextMenuItem_UploadDir() As ToolStripMenuItem
        Dim x As New ToolStripMenuItem With {.Text = "Upload Directory", .Image = My.Resources.uploadtothecloud_16, .BackColor = Color.White, .ForeColor = Color.FromArgb(0, 122, 204)}
        ' The chosen local folder goes to POST_UploadFolder with this folder's key as the target,
        ' and the parent reload waits until that upload task has completed.
        AddHandler x.Click, Async Sub()
                                Dim mb As New MyFolderBrowserDialog With {.ShowNewFolderButton = False}
                                If mb.ShowDialog = Windows.Forms.DialogResult.OK Then
                                    Await POST_UploadFolder(mb.GetFolder, DMeta.folderkey)
                                    Me.RefreshParent()
                                End If
                            End Sub
        Return x
    End Function
    ''' <summary>
    ''' Supplies a new TaskbarProgress on each call, so separate folder uploads share no progress
    ''' object.
    ''' </summary>
    Friend Async Function POST_UploadFolder(ByVal FolderLocalPath As String, ByVal UploadToFolderID As String) As Task
        Await FuncAPI.POST_UploadFolder(New TaskbarProgress, FolderLocalPath, UploadToFolderID)
    End Function
    Function FolderContextMenuItem_UploadCompressed() As ToolStripMenuItem
        Dim x As New ToolStripMenuItem With {.Text = "Upload Compressed", .Image = My.Resources.uploadtothecloud_16, .BackColor = Color.White, .ForeColor = Color.FromArgb(0, 122, 204)}
        AddHandler x.Click, Async Sub()
                                ' Only one file can be chosen here, and it is wrapped into a
                                ' one-element array for FuncAPI.Archive.
                                Dim ofp As New OpenFileDialog With {.Multiselect = False, .ValidateNames = True, .CheckFileExists = True, .CheckPathExists = True, .Title = "Select File", .Filter = My.Settings.FileFilters}
                                If ofp.ShowDialog = Windows.Forms.DialogResult.OK Then
                                    ' The callback runs for archive progress reports; when a
                                    ' report's State is ZipSuccess, the report's task is
                                    ' registered with UpdateTransfer and then started with
                                    ' RunFuTask. It returns True for every report whatever the
                                    ' state.
                                    Dim ArchiveTask = Await FuncAPI.Archive(DMeta, New FuTask, {ofp.FileName}, Function(prog, Cts)
                                                                                                                   If prog.State = ReportStateEnum.ZipSuccess Then
                                                                                                                       FuncAPI.UpdateTransfer(t:=prog.Task)
                                                                                                                       FuncAPI.RunFuTask(prog.Task)
                                                                                                                   End If
                                                                                                                   Return True
                                                                                                               End Function)
                                    ' The result of Archive decides whether the parent is
                                    ' reloaded; a False result leaves the tree as it is.
                                    If ArchiveTask Then
                                        Me.RefreshParent()
                                    End If
                                End If
                            End Sub
        Return x
    End Function
    Function FolderContextMenuItem_SetPublic() As ToolStripMenuItem
        ' Visibility is fixed when the menu is built: shown only for a private folder. After the
        ' change RefreshParent rebuilds the row from fresh metadata, which is how the Public and
        ' Private items swap; the reload happens whatever p_res holds.
        Dim x As New ToolStripMenuItem With {.Text = "Public", .Visible = DMeta.privacy = Utilitiez.PrivacyEnum.private, .Image = My.Resources.publicCol_16, .BackColor = Color.White, .ForeColor = Color.FromArgb(0, 122, 204)}
        AddHandler x.Click, Async Sub()
                                Dim p_res = Await POST_SetFolderPrivacy(DMeta.folderkey, Utilitiez.PrivacyEnum.public)
                                RefreshParent()
                            End Sub
        Return x
    End Function
    Function FolderContextMenuItem_SetPrivate() As ToolStripMenuItem
        ' Counterpart of the Public item, shown only for a public folder; a folder whose privacy
        ' is neither value shows neither item.
        Dim x As New ToolStripMenuItem With {.Text = "Private", .Visible = DMeta.privacy = Utilitiez.PrivacyEnum.public, .Image = My.Resources.privateCol_16, .BackColor = Color.White, .ForeColor = Color.FromArgb(0, 122, 204)}
        AddHandler x.Click, Async Sub()
                                Dim p_res = Await POST_SetFolderPrivacy(DMeta.folderkey, Utilitiez.PrivacyEnum.private)
                                RefreshParent()
                            End Sub
        Return x
    End Function
    ''' <summary>
    ''' Move, Copy, Rename and Create New Folder only open a pane and hand it this node; no API call
    ''' or refresh happens in this class for them.
    ''' </summary>
    Function FolderContextMenuItem_Move() As ToolStripMenuItem
        Dim x As New ToolStripMenuItem With {.Text = "Move", .Image = My.Resources.cutCol_16, .BackColor = Color.White, .ForeColor = Color.FromArgb(0, 122, 204)}
        AddHandler x.Click, Sub() OpenMovePane(Me)
        Return x
    End Function
    Function FolderContextMenuItem_Copy() As ToolStripMenuItem
        Dim x As New ToolStripMenuItem With {.Text = "Copy", .Image = My.Resources.copyCol_16, .BackColor = Color.White, .ForeColor = Color.FromArgb(0, 122, 204)}
        AddHandler x.Click, Sub() OpenCopyPane(Me)
        Return x
    End Function
    Function FolderContextMenuItem_Delete() As ToolStripMenuItem
        Dim x As New ToolStripMenuItem With {.Text = "Trash", .Image = My.Resources.deleteCol_16, .BackColor = Color.White, .ForeColor = Color.FromArgb(0, 122, 204)}
        ' Trash deletes by folder key and then reloads the parent, which drops this row when the
        ' folder is no longer listed; sd is not inspected.
        AddHandler x.Click, Async Sub()
                                Dim sd = Await FuncAPI.POST_DeleteFolder(DMeta.folderkey)
                                Me.RefreshParent()
                            End Sub
        Return x
    End Function
    Function FolderContextMenuItem_Rename() As ToolStripMenuItem
        Dim x As New ToolStripMenuItem With {.Text = "Rename", .Image = My.Resources.renameCol_16, .BackColor = Color.White, .ForeColor = Color.FromArgb(0, 122, 204)}
        AddHandler x.Click, Sub() OpenRenamePane(Me)
        Return x
    End Function
    Function FolderContextMenuItem_Create() As ToolStripMenuItem
        Dim x As New ToolStripMenuItem With {.Text = "Create New Folder", .Image = My.Resources.folderCol_16, .BackColor = Color.White, .ForeColor = Color.FromArgb(0, 122, 204)}
        AddHandler x.Click, Sub() OpenCreateNewFolderPane(Me)
        Return x
    End Function

    ''' <summary>
    ''' CheckOnClick flips Checked before the Click handler runs, so x.Checked already holds the new
    ''' state: the first click checks the children, the next clears them. Only direct children are
    ''' changed, not deeper levels.
    ''' </summary>
    Function ContextMenuItem_CheckSubs() As ToolStripMenuItem
        Dim x As New ToolStripMenuItem With {.Text = "Check/UnCheck subchilds", .BackColor = Color.White, .ForeColor = Color.FromArgb(0, 122, 204)}
        x.CheckOnClick = True
        AddHandler x.Click, Sub()
                                If Me.HasChildNodes Then
                                    If x.Checked Then
                                        For Each hij As Node In Me.Nodes
                                            hij.Checked = True
                                        Next
                                    Else
                                        For Each hij As Node In Me.Nodes
                                            hij.Checked = False
                                        Next
                                    End If
                                End If
                            End Sub
        Return x
    End Function

    ''' <summary>
    ''' The order of Items.Add is the on-screen order: download, update, the Links submenu, the
    ''' privacy pair, artwork, the Send to submenu, a separator, then rename, move, copy and trash.
    ''' </summary>
    Sub SetFileContextMenu() 'Setting File Context Menu
        Filecontext.Items.Add(FileContextMenuItem_Download)
        Filecontext.Items.Add(FileContextMenuItem_Update)
        Dim LinksMenu As New ToolStripMenuItem With {.Text = "Links...", .Image = My.Resources.link_16, .BackColor = Color.White, .ForeColor = Color.FromArgb(0, 122, 204)}
        LinksMenu.DropDownItems.Add(FileContextMenuItem_DirectLink)
        LinksMenu.DropDownItems.Add(FileContextMenuItem_OneTimeDownloadLink)
        LinksMenu.DropDownItems.Add(FileContextMenuItem_CopyUrl)
        Filecontext.Items.Add(LinksMenu)
        Filecontext.Items.Add(FileContextMenuItem_SetPublic)
        Filecontext.Items.Add(FileContextMenuItem_SetPrivate)
        Filecontext.Items.Add(FileContextMenuItem_SetArtwork)
        Dim SendToMenu As New ToolStripMenuItem With {.Text = "Send to...", .Image = My.Resources.outgoingdata_16, .BackColor = Color.White, .ForeColor = Color.FromArgb(0, 122, 204)}
        SendToMenu.DropDownItems.Add(ContextMenuItem_IDM)
        SendToMenu.DropDownItems.Add(ContextMenuItem_Dropbox)
        SendToMenu.DropDownItems.Add(ContextMenuItem_Pcloud)
        SendToMenu.DropDownItems.Add(ContextMenuItem_Mirrored)
        Filecontext.Items.Add(SendToMenu)
        Filecontext.Items.Add(New ToolStripSeparator With {.BackColor = Color.White})
        Filecontext.Items.Add(FileContextMenuItem_Rename)
        Filecontext.Items.Add(FileContextMenuItem_Move)
        Filecontext.Items.Add(FileContextMenuItem_Copy)
        Filecontext.Items.Add(FileContextMenuItem_Delete)
    End Sub 'Setting Context Menus
    Function FileContextMenuItem_Download() As ToolStripMenuItem
        ' Visible whenever Kind is File, which holds for every node that builds this menu, since
        ' only the file constructor calls SetFileContextMenu.
        Dim x As New ToolStripMenuItem With {.Text = "Download", .Visible = Me.Kind = KindEnum.File, .Image = My.Resources.downloadingupdates_16, .BackColor = Color.White, .ForeColor = Color.FromArgb(0, 122, 204)}
        AddHandler x.Click, Async Sub()
                                ' A fresh CancellationTokenSource per click. DownCancel's click is
                                ' wired to cancel it and unwired in Finally, so a later Cancel
                                ' click cannot reach a source that Using has already disposed. Two
                                ' downloads running on the same row are both wired, so one Cancel
                                ' click cancels both.
                                Using cts As New CancellationTokenSource
                                    Dim onCancel As EventHandler = Sub(sender As Object, arg As EventArgs) cts.Cancel()
                                    AddHandler DownCancel.Click, onCancel
                                    Try
                                    Await POST_DownloadFile(New TaskbarProgress(Sub(r As ReportStatus)
                                                                                    ' Cells(3) is the hosted SegmentProgressBar added by
                                                                                    ' the file constructor; the cast depends on that
                                                                                    ' cell layout staying as it is.
                                                                                    Dim bar As SegmentProgressBar = CType(Me.Cells(3).HostedControl, SegmentProgressBar)
                                                                                    StatusCell.Text = $"{r.TextStatus}   -   {ConvSize(r.BytesTransferred)}/{ConvSize(r.TotalBytes)}  "
                                                                                    ' The bar's range is 0 to 100, so a report with
                                                                                    ' ProgressPercentage 50 fills half of it.
                                                                                    bar.Value = r.ProgressPercentage
                                                                                End Sub, AddressOf BracketsInfo, cts), FMeta.name, FMeta.links.normal_download, False, cts.Token)
                                    Finally
                                        RemoveHandler DownCancel.Click, onCancel
                                    End Try
                                End Using
                            End Sub
        Return x
    End Function
    Function FileContextMenuItem_Update() As ToolStripMenuItem
        Dim x As New ToolStripMenuItem With {.Text = "Update", .Image = My.Resources.swap_16, .BackColor = Color.White, .ForeColor = Color.FromArgb(0, 122, 204)}
        AddHandler x.Click, Async Sub()
                                ' Replaces the stored content of this file, keyed by quickkey,
                                ' with a local file. Dismissing the dialog skips everything,
                                ' including the cancel wiring.
                                Using cts As New CancellationTokenSource, ofd As New OpenFileDialog With {.Filter = "All files (*.*)|*.*", .CheckFileExists = True, .CheckPathExists = True, .Multiselect = False, .ValidateNames = True, .Title = "Select File"}
                                    If ofd.ShowDialog = Windows.Forms.DialogResult.OK Then
                                        Dim onCancel As EventHandler = Sub(sender As Object, arg As EventArgs) cts.Cancel()
                                        AddHandler DownCancel.Click, onCancel
                                        Try
                                        ' Same progress display and DownCancel wiring as the
                                        ' Download item; the Finally block removes the handler
                                        ' whether the update succeeds, fails or is cancelled.
                                        Dim p_res = Await POST_FileUpdate(FMeta.quickkey, New TaskbarProgress(Sub(r As ReportStatus)
                                                                                                                  Dim bar As SegmentProgressBar = CType(Me.Cells(3).HostedControl, SegmentProgressBar)
                                                                                                                  StatusCell.Text = $"{r.TextStatus}   -   {ConvSize(r.BytesTransferred)}/{ConvSize(r.TotalBytes)}  "
                                                                                                                  bar.Value = r.ProgressPercentage
                                                                                                              End Sub, AddressOf BracketsInfo, cts), ofd.FileName, cts.Token)
                                        ' The parent is reloaded only when POST_FileUpdate reports
                                        ' True.
                                        If p_res Then
                                            Me.RefreshParent()
                                        End If
                                        Finally
                                            RemoveHandler DownCancel.Click, onCancel
                                        End Try
                                    End If
                                End Using
                            End Sub
        Return x
    End Function
    ''' <summary>
    ''' Each read builds a new EClient from the CLogins.db file in the Settings folder under the
    ''' application's startup path, with the current proxy and timeout options. Option changes
    ''' therefore apply on the next use, and no client is kept between calls.
    ''' </summary>
    ReadOnly Property ExpClnt As ExportToCloud.EClient
        Get
            Return New EClient(Application.StartupPath + "\Settings\CLogins.db", New ProxyConfig With {.ProxyIP = opt.ProxyIP,
                                                                                                       .ProxyPort = opt.ProxyPort,
                                                                                                       .ProxyUsername = opt.ProxyUsername,
                                                                                                       .ProxyPassword = opt.ProxyPassword,
                                                                                                       .SetProxy = opt.SetProxy},
                               TimeSpan.FromMinutes(opt.DownloadingUploadingTimeout), False)
        End Get
    End Property
    Function ContextMenuItem_Dropbox() As ToolStripMenuItem
        Dim x As New ToolStripMenuItem With {.Text = "Dropbox", .Image = My.Resources.SentFileTo_16, .BackColor = Color.White, .ForeColor = Color.FromArgb(0, 122, 204)}
        AddHandler x.Click, Async Sub()
                                Using cts As New CancellationTokenSource
                                    ' The file is first downloaded into the local path that
                                    ' PreparingTask returns. The write stream is closed by End
                                    ' Using before PostUploadData is given that path. This token
                                    ' source is not tied to DownCancel, so the progress bar's
                                    ' Cancel item does not reach this transfer.
                                    Dim pres = Await PreparingTask(cts.Token)
                                    Using ms = File.OpenWrite(pres.Path)
                                        Await POST_DownloadFile(New TaskbarProgress(AddressOf WriteStatus, AddressOf BracketsInfo, cts), ms, FMeta.links.normal_download, True, cts.Token)
                                    End Using
                                    Await ExpClnt.PostUploadData(pres.Path, False)
                                End Using
                            End Sub
        Return x
    End Function
    Function ContextMenuItem_Pcloud() As ToolStripMenuItem
        Dim x As New ToolStripMenuItem With {.Text = "pCloud", .Image = My.Resources.SentFileTo_16, .BackColor = Color.White, .ForeColor = Color.FromArgb(0, 122, 204)}
        ' Same steps and arguments as the Dropbox item.
        AddHandler x.Click, Async Sub()
                                Using cts As New CancellationTokenSource
                                    Dim pres = Await PreparingTask(cts.Token)
                                    Using ms = File.OpenWrite(pres.Path)
                                        Await POST_DownloadFile(New TaskbarProgress(AddressOf WriteStatus, AddressOf BracketsInfo, cts), ms, FMeta.links.normal_download, True, cts.Token)
                                    End Using
                                    Await ExpClnt.PostUploadData(pres.Path, False)
                                End Using
                            End Sub
        Return x
    End Function
    Function ContextMenuItem_Mirrored() As ToolStripMenuItem 'Send to mirrored
        Dim x As New ToolStripMenuItem With {.Text = "Mirrored", .Image = My.Resources.SentFileTo_16, .BackColor = Color.White, .ForeColor = Color.FromArgb(0, 122, 204)}
        ' Asks the mirror service's API for a package keyed by the file hash, opens a session,
        ' downloads the file, uploads it through ExpClnt, posts the package form-encoded and
        ' copies the resulting download link to the clipboard. PreparingTask is checked with the
        ' session's SyncID before each stage, so once a check fails the later stages are skipped.
        AddHandler x.Click, Async Sub()
                                Dim p = Await GetUrlData(Of ChoosePackage)($"https://www.mirrorcreator.com/api.php?type=choose&package={FMeta.hash}")
                                If p IsNot Nothing AndAlso p.package_upload IsNot Nothing Then
                                    Dim session = FormsCollection.OLH.Add()
                                    Dim pack = p.package_upload
                                    pack.name = FMeta.filename
                                    If PreparingTask(SyncID:=session.SyncID) Then
                                        Using nub As New ItemTreeNode(FMeta)
                                            nub.StatusCell.Text = "Creating package..."
                                            nub.RefreshParent()
                                            If PreparingTask(SyncID:=session.SyncID) Then
                                                Dim link = Await POST_DownloadFile(New TaskbarProgress(AddressOf WriteStatus, AddressOf BracketsInfo, session), FMeta.filename, FMeta.links.normal_download, True, session.SyncID)
                                                If link IsNot Nothing Then
                                                    session.LoadingOverlayMessage = $"Uploading {FMeta.filename} to mirrored.com..."
                                                    nub.RefreshParent()
                                                    If PreparingTask(SyncID:=session.SyncID) Then
                                                        Dim resp = Await ExpClnt.PostUploadData(link, False, session)
                                                        ' The upload's response fills file_url and
                                                        ' file_direct only when host_url, host_folder and
                                                        ' url hold exactly the values tested here; otherwise
                                                        ' the package is posted as received apart from its
                                                        ' name.
                                                        If resp IsNot Nothing AndAlso pack.host_url = "mirrored.to" AndAlso pack.host_folder = "download" AndAlso pack.url = "" Then
                                                            pack.file_url = resp.Value
                                                            pack.file_direct = resp.Value
                                                        End If

                                                        Dim R = Await GetUrlData(Of UploadPackage)("https://www.mirrorcreator.com/api.php", ContType.FormUrlEncoded, MrUpload.SendData(pack))
                                                        If R IsNot Nothing Then
                                                            ' R.zip_hash is used for both the zip_hashpath and
                                                            ' zip_name query values of the copied link.
                                                            Clipboard.SetText($"https://www.mirrorcreator.com/api.php?type=download&zip_hashpath={R.zip_hash}&zip_name={R.zip_hash}")
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End Using
                                        ' Reached after the nested stages whatever their inner
                                        ' checks decided, so the session opened above is closed on
                                        ' those paths.
                                        session.CloseSession()
                                    End If
                                End If
                            End Sub
        Return x
    End Function

    Function FileContextMenuItem_SetArtwork() As ToolStripMenuItem
        ' Shown only for file nodes whose filetype is images.
        Dim x As New ToolStripMenuItem With {.Text = "SetArtwork", .Visible = Me.Kind = KindEnum.File AndAlso FMeta.filetype = Utilitiez.FilesFilterEnum.images, .Image = My.Resources.artwork_16, .BackColor = Color.White, .ForeColor = Color.FromArgb(0, 122, 204)}
        AddHandler x.Click, Sub() OpenSetArtworkPane(Me)
        Return x
    End Function

    Function FileContextMenuItem_OneTimeDownloadLink() As ToolStripMenuItem
        Dim x As New ToolStripMenuItem With {.Text = "One Time Download Link", .Image = My.Resources.onetimelink_16, .BackColor = Color.White, .ForeColor = Color.FromArgb(0, 122, 204)}
        ' Shows FMeta.links.direct_download in a message box; nothing is fetched.
        AddHandler x.Click, Async Sub() MsgBox(FMeta.links.direct_download)
        Return x
    End Function
    Function FileContextMenuItem_DirectLink() As ToolStripMenuItem
        Dim x As New ToolStripMenuItem With {.Text = "Direct Link", .Image = My.Resources.directlink_16, .BackColor = Color.White, .ForeColor = Color.FromArgb(0, 122, 204)}
        ' Downloads the file's normal download page, finds the element with id download_link and
        ' copies the href of its first child node. A missing element, no child nodes, or a Nothing
        ' href, which Clipboard.SetText rejects, all end in the same error box.
        AddHandler x.Click, Async Sub()
                                Dim GetDDownload = Await GetHTML(FMeta.links.normal_download)

                                Try
                                    Clipboard.SetText(GetDDownload.DocumentNode.QuerySelector("#download_link").ChildNodes.First.GetAttributeValue("href", Nothing))
                                Catch
                                    MsgBox("An error occured")
                                End Try
                            End Sub
        Return x
    End Function
    Function FileContextMenuItem_SetPublic() As ToolStripMenuItem
        ' Same pattern as the folder privacy pair, keyed by quickkey through POST_SetPrivacy:
        ' shown only for a private file, and the reload happens whatever p_res holds.
        Dim x As New ToolStripMenuItem With {.Text = "Public", .Visible = FMeta.privacy = Utilitiez.PrivacyEnum.private, .Image = My.Resources.publicCol_16, .BackColor = Color.White, .ForeColor = Color.FromArgb(0, 122, 204)}
        AddHandler x.Click, Async Sub()
                                Dim p_res = Await POST_SetPrivacy(FMeta.quickkey, Utilitiez.PrivacyEnum.public)
                                Me.RefreshParent()
                            End Sub
        Return x
    End Function
    Function FileContextMenuItem_SetPrivate() As ToolStripMenuItem
        ' Shown only for a public file; a file whose privacy is neither value shows neither
        ' privacy item.
        Dim x As New ToolStripMenuItem With {.Text = "Private", .Visible = FMeta.privacy = Utilitiez.PrivacyEnum.public, .Image = My.Resources.privateCol_16, .BackColor = Color.White, .ForeColor = Color.FromArgb(0, 122, 204)}
        AddHandler x.Click, Async Sub()
                                Dim p_res = Await POST_SetPrivacy(FMeta.quickkey, Utilitiez.PrivacyEnum.private)
                                Me.RefreshParent()
                            End Sub
        Return x
    End Function
    Function FileContextMenuItem_Move() As ToolStripMenuItem
        Dim x As New ToolStripMenuItem With {.Text = "Move", .Image = My.Resources.cutCol_16, .BackColor = Color.White, .ForeColor = Color.FromArgb(0, 122, 204)}
        AddHandler x.Click, Sub() OpenMovePane(Me)
        Return x
    End Function
    Function FileContextMenuItem_Copy() As ToolStripMenuItem
        Dim x As New ToolStripMenuItem With {.Text = "Copy", .Image = My.Resources.copyCol_16, .BackColor = Color.White, .ForeColor = Color.FromArgb(0, 122, 204)}
        AddHandler x.Click, Sub() OpenCopyPane(Me)
        Return x
    End Function
    Function FileContextMenuItem_Delete() As ToolStripMenuItem
        Dim x As New ToolStripMenuItem With {.Text = "Trash", .Image = My.Resources.deleteCol_16, .BackColor = Color.White, .ForeColor = Color.FromArgb(0, 122, 204)}
        ' Deletes by quickkey and then reloads the parent, which drops this row when the file is
        ' no longer listed; sd is not inspected.
        AddHandler x.Click, Async Sub()
                                Dim sd = Await FuncAPI.POST_DeleteFile(FMeta.quickkey)
                                Me.RefreshParent()
                            End Sub
        Return x
    End Function
    Function FileContextMenuItem_Rename() As ToolStripMenuItem
        Dim x As New ToolStripMenuItem With {.Text = "Rename", .Image = My.Resources.renameCol_16, .BackColor = Color.White, .ForeColor = Color.FromArgb(0, 122, 204)}
        AddHandler x.Click, Sub() OpenRenamePane(Me)
        Return x
    End Function

    Function FileContextMenuItem_CopyUrl() As ToolStripMenuItem
        ' Shown only for public files; copies the normal_download link as is.
        Dim x As New ToolStripMenuItem With {.Text = "CopyUrl", .Visible = FMeta.privacy = Utilitiez.PrivacyEnum.public, .Image = My.Resources.link_16, .BackColor = Color.White, .ForeColor = Color.FromArgb(0, 122, 204)}
        AddHandler x.Click, Sub() Clipboard.SetText(FMeta.links.normal_download)
        Return x
    End Function
    Function ContextMenuItem_IDM() As ToolStripMenuItem
        Dim x As New ToolStripMenuItem With {.Text = "IDM", .Image = My.Resources.SentFileTo_16, .BackColor = Color.White, .ForeColor = Color.FromArgb(0, 122, 204)}
        ' Hands the whole FMeta and a TaskbarProgress built without a cancellation source to the
        ' SubIDM client, which is configured with the multiplier and the maximum up/down value
        ' from ReadOnlySettings.opt.
        AddHandler x.Click, Async Sub()
                                Dim Tpg As TaskbarProgress = New TaskbarProgress(AddressOf WriteStatus, AddressOf BracketsInfo)
                                Dim AVA As ExportToCloud.IClient = New ExportToCloud.SubIDM(ReadOnlySettings.opt.IDMMultiplyBy, ReadOnlySettings.opt.IDMMaxUpDown)
                                AVA.Sendnow(FMeta, Tpg)
                            End Sub
        Return x
    End Function

    ''' <summary>
    ''' One Cancel item per node, placed in the progress bar's pop-up menu. Cancellation is wired
    ''' per transfer with AddHandler in the Download and Update handlers. Being a field initializer,
    ''' it exists before the constructor body calls GetSegmentProgressBarControl.
    ''' </summary>
    Public WithEvents DownCancel As ToolStripMenuItem = New ToolStripMenuItem With {.Text = "Cancel", .Image = My.Resources.cancel_16, .BackColor = Color.White, .ForeColor = Color.FromArgb(0, 122, 204)}

    Private Function GetSegmentProgressBarControl() As SegmentProgressBar
        ' MinimumValue 0 and MaximumValue 100 set the range that the progress callbacks write
        ' ProgressPercentage into; Dock Fill makes the bar take the size of its hosting cell.
        Dim datbar As New SegmentProgressBar() With {
            .BackColor = Color.FromArgb(248, 250, 254),
            .BorderColor = Color.White,
            .BorderStyle = BorderStyle.FixedSingle,
            .ChangeAtPercent = 46,
            .DarkPercentColor = Color.FromArgb(80, 142, 245),
            .Dock = DockStyle.Fill,
            .GlossOpacity = 90,
            .GradientStyle = SegmentProgressBar.GradientOrientation.Vertical,
            .LightPercentColor = Color.FromArgb(248, 250, 254),
            .Location = New Point(0, 0),
            .MaximumValue = 100,
            .MinimumValue = 0,
            .Name = "SegmentProgressBar2",
            .Orientation = SegmentProgressBar.Direction.Horizontal,
            .PrimaryColor = Color.FromArgb(99, 221, 161),
            .SecondaryColor = Color.FromArgb(99, 221, 161),
            .SegmentGap = 1,
            .SegmentSize = 0,
            .ShowGloss = True,
            .ShowPercent = True,
            .Size = New Size(80, 13),
            .TabIndex = 0,
            .Text = Nothing,
            .TextAlign = SegmentProgressBar.Alignment.Center,
            .ToolTip = Nothing,
            .Value = 0}
        Dim datmenu As New ContextMenuStrip
        datmenu.Items.Add(DownCancel)
        ' The Cancel menu opens only once the bar shows a value above zero. It is anchored at the
        ' bar's bottom edge, 16 pixels in from the right: a bar 100 wide and 13 high shows it at
        ' (84, 13).
        AddHandler datbar.Click, Sub()
                                     If datbar.Value > 0.0 Then datmenu.Show(datbar, New Point(datbar.Width - 16, datbar.Height))
                                 End Sub
        Return datbar
    End Function

    ''' <summary>
    ''' Fetches further folders from the revision stored in LoadMoreButton.Tag through a new
    ''' session. It adds the new folder rows and file rows to this node's parent, next to this node,
    ''' and then removes this node from that parent. Nothing changes when PreparingTask fails or no
    ''' contents come back.
    ''' </summary>
    Async Function LoadMore() As Task
        Dim NewSession = FormsCollection.OLH.Add()
        Dim btempdbm As New DBModel With {.MetaKey = NewSession.SyncID}
        Dim nextfolderrev = CInt(LoadMoreButton.Tag)
        Dim hd = ParseDBM(btempdbm)
        Dim nextfilerev = btempdbm.file_revision
        ' Tag starts at 1, so the first call asks for folders from revision 1.
        hd.DirContents = Await GetDirData(dbm:=btempdbm, showFolders:=True, extSession:=NewSession, folder_min_revision:=nextfolderrev) 'load folders
        If PreparingTask(SyncID:=NewSession.SyncID) AndAlso hd.DirContents IsNot Nothing Then
            'display folders
            Dim jfo As New List(Of ItemTreeNode)
            hd.DirContents.Folders.ForEach(Sub(xx) jfo.Add(New ItemTreeNode(xx))) 'add folders to filetreenode list together with class parsers
            ' The null-conditional skips this add when the node has no parent.
            Me.Parent?.Nodes.AddRange(jfo.ToArray())
            Await hd.DirContents.Files.ForEachAsync(folderlocalpath:=If(hd.Path, Nothing), ItemParent:=Me.Parent) 'Create All the files

            ' Removal comes last, after the files are added, so ItemParent still pointed at the
            ' live parent while the file rows were created.
            Me.Parent.Nodes.Remove(Me)
        End If

    End Function

    ''' <summary>
    ''' Fetches this folder's contents through a new session and puts folders, then files, in
    ''' place of its children. It runs on every double-click, including those replayed by RefreshParent.
    ''' </summary>
    Async Function GetFilesFolders() As Task
        ' Each call opens its own session, and the DBModel is keyed by that session's SyncID
        ' before ParseDBM and GetDirData use it.
        Dim NewSession = FormsCollection.OLH.Add()
        Dim btempdbm As New DBModel With {.MetaKey = NewSession.SyncID}
        Dim hd = ParseDBM(btempdbm)
        hd.DirContents = Await GetDirData(btempdbm, showFolders:=True, extSession:=NewSession) 'load folders
        ' When PreparingTask fails or the fetch returns Nothing, the existing children are left
        ' unchanged.
        If PreparingTask(SyncID:=NewSession.SyncID) AndAlso hd.DirContents IsNot Nothing Then
            'display folders
            If hd.DirContents.HasMoreFolders() Then 'detect if more folders exist
                ' Nothing in this class turns the button off again, so once enabled it stays
                ' enabled across later reloads of this node.
                Me.LoadMoreButton.Enabled = True
            End If
            Dim jfo As New List(Of ItemTreeNode)
            hd.DirContents.Folders.ForEach(Sub(xx) jfo.Add(New ItemTreeNode(xx))) 'add folders to filetreenode list together with class parsers
            ' Clearing before AddRange makes a reload replace the children instead of appending
            ' duplicates. The folder rows go in first as one range, then ForEachAsync appends the
            ' file rows under this node.
            Me.Nodes.Clear()
            Me.Nodes.AddRange(jfo.ToArray())
            Await hd.DirContents.Files.ForEachAsync(folderlocalpath:=If(hd.Path, Nothing), ItemParent:=Me) 'Create All the files
        End If

    End Function ' Load Folder contents and show the folders for browsing - (Getting Folders/Files)
    ''' <summary>
    ''' The parent may be a DataTreeNode or another ItemTreeNode; both expose InvokeDoubleClick,
    ''' which reloads the parent's children and can replace this row with a newly built one. A
    ''' parent of any other type, or no parent, means no refresh. Code running after this call
    ''' should not expect this node to remain in the tree.
    ''' </summary>
    Sub RefreshParent()
        If TypeOf Me.Parent Is DataTreeNode Then
            Dim ParentNode As DataTreeNode = CType(Me.Parent, DataTreeNode)
            ParentNode.InvokeDoubleClick()
        End If
        If TypeOf Me.Parent Is ItemTreeNode Then
            Dim ParentNode As ItemTreeNode = CType(Me.Parent, ItemTreeNode)
            ParentNode.InvokeDoubleClick()
        End If
    End Sub

    ''' <summary>
    ''' Builds a new list on each call, with absolute widths of 220, 80, 85, 100 and 187 pixels (672
    ''' in total). The order must match the cell order of the child rows, since the progress column
    ''' is the one whose cell the callbacks read as Cells(3).
    ''' </summary>
    Function GenerateNodesColumns() As List(Of ColumnHeader)
        Dim PassColumns As New List(Of ColumnHeader)
        Dim NameCol As New ColumnHeader With {.Text = "Name", .ColumnName = "col_Name"}
        NameCol.Width.Absolute = 220
        PassColumns.Add(NameCol)
        Dim SizeCol As New ColumnHeader With {.Text = "Size", .ColumnName = "col_Size"}
        SizeCol.Width.Absolute = 80
        PassColumns.Add(SizeCol)
        Dim CreatedDateCol As New ColumnHeader With {.Text = "Created Date", .ColumnName = "col_CreatedDate"}
        CreatedDateCol.Width.Absolute = 85
        PassColumns.Add(CreatedDateCol)
        Dim ProgressCol As New ColumnHeader With {.Text = "Progress", .ColumnName = "col_ProgressBar"}
        ProgressCol.Width.Absolute = 100
        PassColumns.Add(ProgressCol)
        Dim StatusCol As New ColumnHeader With {.Text = "Status", .ColumnName = "col_Status"}
        StatusCol.Width.Absolute = 187
        PassColumns.Add(StatusCol)
        Return PassColumns
    End Function

End Class
