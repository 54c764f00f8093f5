Imports System.ComponentModel
Imports System.IO
Imports CloudsLoginAPI
Imports DeQma.FileFolderDialogs
Imports ExportToCloud
Imports ExportToCloud.EClient
Imports MediafireSDK
Imports MediafireSDK.utilitiez
Imports Newtonsoft.Json.Linq

Imports System.Net.Http


Partial Public Class MainForm
    Inherits System.Windows.Forms.Form


#Region "&Events"


    ''' <summary>
    ''' Renames the selected file or folder on MediaFire. The node's text and name change only after
    ''' the request succeeds, so a failed call leaves the tree showing the old name.
    ''' </summary>
    Private Async Sub MB_Rename_Click(sender As Object, e As EventArgs) Handles MB_Rename.Click
        If TreeListView1.SelectedItems.Count = 0 Then Return
        Dim _Node As CustomsItemNode = TreeListView1.SelectedItems(0)
        Dim IsFile = _Node._FileOrFolder = CustomsItemNode.TyPeEnum.File
        ' For a file, the dialog edits the base name and the extension separately: "report.pdf"
        ' fills "report" and ".pdf", and typing "summary" gives "summary.pdf". A folder keeps its
        ' whole name in the name box with an empty extension, so "My.Docs" is not split at the
        ' dot.
        Using RN As New _Rename
            RN.T_Ext.Text = If(IsFile, Path.GetExtension(_Node._Name), String.Empty)
            RN.T_FileName.Text = If(IsFile, Path.GetFileNameWithoutExtension(_Node._Name), _Node._Name)
            If RN.ShowDialog() <> DialogResult.OK Then Return
            ' Nothing to send when the name is unchanged.
            Dim New_Name = RN.T_FileName.Text & RN.T_Ext.Text
            ' An empty name box stops the rename even when the extension box still holds text, so
            ' a file cannot be renamed to ".pdf" alone.
            If String.IsNullOrEmpty(RN.T_FileName.Text) OrElse New_Name = _Node._Name Then Return
            Try
                ' The node's type picks the file or folder endpoint, and both are addressed by the
                ' node's ID, not by its path or name.
                If IsFile Then Await mdfr.Data.File(_Node._ID).Rename(New_Name) Else Await mdfr.Data.Folder(_Node._ID).Rename(New_Name)
                ' Text is what the tree draws and _Name is what later calls such as Download and
                ' Update send, so both are changed together.
                _Node.Text = New_Name
                _Node._Name = New_Name
                FuncCore.Logging(LoggingTable.LoggingEnum.Rename, New_Name)
            Catch ex As MediafireException
                ThrowError(ex.Message)
            End Try
        End Using
    End Sub




    ''' <summary>
    ''' Downloads the selected file into a local folder the user picks, under its MediaFire name,
    ''' reporting progress through DOWNprog_ReportCls.
    ''' </summary>
    Private Async Sub MB_Download_Click(sender As Object, e As EventArgs) Handles MB_Download.Click
        If TreeListView1.SelectedItems.Count = 0 Then Return
        Dim _Node As CustomsItemNode = TreeListView1.SelectedItems(0)
        ' Folders and the root cannot be downloaded here; only file nodes pass this check.
        If _Node._FileOrFolder <> CustomsItemNode.TyPeEnum.File Then Return
        Using dd As New FolderBrowserDialog
            If dd.ShowDialog(Me) <> DialogResult.OK Then Return
            Try
                P_Down_Progress.Visible = True
                ' DownloadCancellation.Token is read when the call starts, so B_cancelDownlod
                ' stops this transfer, and the fresh source it installs serves later downloads.
                Await mdfr.Data.File(_Node._ID).DownloadLarge(dd.SelectedPath, _Node._Name, DOWNprog_ReportCls, DownloadCancellation.Token)
                FuncCore.Logging(LoggingTable.LoggingEnum.Download, _Node._Name)
            Catch ex As MediafireException
                ThrowError(ex.Message)
            End Try
            ' The panel is hidden after a caught MediafireException as well as after success,
            ' because the Catch swallows the error.
            P_Down_Progress.Visible = False
        End Using
    End Sub


    ''' <summary>
    ''' B_cancelUpload and B_cancelDownlod cancel the transfers running; a fresh source serves the next ones.
    ''' </summary>
    Private UploadCancellation As New Threading.CancellationTokenSource, DownloadCancellation As New Threading.CancellationTokenSource

    ''' <summary>
    ''' Cancel signals every transfer that holds the old token. Replacing the source afterwards
    ''' means the next upload does not start already cancelled.
    ''' </summary>
    Private Sub B_cancelUpload_Click(sender As Object, e As EventArgs) Handles B_cancelUpload.Click
        UploadCancellation.Cancel() : UploadCancellation = New Threading.CancellationTokenSource
    End Sub

    ''' <summary>
    ''' The same pattern as the upload cancel, for downloads started with
    ''' DownloadCancellation.Token.
    ''' </summary>
    Private Sub B_cancelDownlod_Click(sender As Object, e As EventArgs) Handles B_cancelDownlod.Click
        DownloadCancellation.Cancel() : DownloadCancellation = New Threading.CancellationTokenSource
    End Sub

    ''' <summary>
    ''' Uploads one or more local files into the selected folder. A selected file is refused rather
    ''' than replaced by its parent.
    ''' </summary>
    Private Async Sub MB_UploadFile_Click(sender As Object, e As EventArgs) Handles MB_UploadFile.Click
        If TreeListView1.SelectedItems.Count = 0 Then Return
        Dim selectednode As CustomsItemNode = TreeListView1.SelectedItems(0)
        If selectednode._FileOrFolder = CustomsItemNode.TyPeEnum.File Then Return
        Using _Fileopen = New VistaOpenFileDialog()
            _Fileopen.Multiselect = True
            If _Fileopen.ShowDialog() <> DialogResult.OK Then Return
            ' Awaiting keeps the dialog alive until every file is sent, and Using disposes it
            ' afterwards.
            Await UploadFiles(_Fileopen.FileNames, selectednode)
        End Using
    End Sub

    ''' <summary>
    ''' Uploads each local file into the folder of the node, then reloads that folder.
    ''' </summary>
    Friend Async Function UploadFiles(FilePaths As String(), ToNode As CustomsItemNode) As Task
        ' The indicator and panel start here and stop at the end, whether the batch finished or a
        ' MediafireException was caught.
        ProgressIndicator1.Start()
        P_Up_Progress.Visible = True
        ' The token is taken once for the whole batch, so a cancel during the batch reaches every
        ' remaining file even though the cancel button installs a new source.
        Dim token = UploadCancellation.Token
        Try
            For Each f In FilePaths
                ' Files go one at a time in the given order. Each is named by its file name
                ' without the local directory, and IfAlreadyExist.keep is passed for name clashes.
                ' A failure ends the loop, skips the refresh and leaves later files unsent.
                Await mdfr.Data.Folder(ToNode._ID).UploadLarge(f, UploadTypes.FilePath, Path.GetFileName(f), IfAlreadyExist.keep, UPprog_ReportCls, token)
                ' A file is logged only after its upload returns, so the log lists only files that
                ' reached the server.
                FuncCore.Logging(LoggingTable.LoggingEnum.Upload, f)
            Next
            ' One refresh after the whole batch reloads the target folder so the new files appear
            ' as its children.
            Await RefreshAfterTaskFire(ToNode, True)
        Catch ex As MediafireException
            ThrowError(ex.Message)
        End Try
        ProgressIndicator1.Stop()
        P_Up_Progress.Visible = False
    End Function

    ''' <summary>
    ''' Uploads a whole local directory tree under the selected folder, then reloads that folder
    ''' once when the upload is done.
    ''' </summary>
    Private Async Sub MB_UploadFolder_Click(sender As Object, e As EventArgs) Handles MB_UploadFolder.Click
        If TreeListView1.SelectedItems.Count = 0 Then Return
        Dim selectednode As CustomsItemNode = TreeListView1.SelectedItems(0)
        If selectednode._FileOrFolder = CustomsItemNode.TyPeEnum.File Then Return
        Using dq = New FolderBrowserDialog()
            dq.ShowNewFolderButton = True
            If dq.ShowDialog(Me) <> DialogResult.OK Then Return
            P_Up_Progress.Visible = True
            ' The selected node's ID is the parent of the new remote copy, and the token is read
            ' now, so a cancel during the walk stops folders that have not started yet.
            Await POST_UploadFolder(dq.SelectedPath, (selectednode)._ID, UploadCancellation.Token)
            ' Unlike the file uploads, RefreshAfterTaskFire is called here without its second
            ' argument.
            Await RefreshAfterTaskFire(selectednode)
            P_Up_Progress.Visible = False
        End Using
    End Sub

#Enable Warning BC42016

    ''' <summary>
    ''' Recreates a local directory tree on MediaFire, depth first. Each call makes one remote
    ''' folder, fills it with the local files, then recurses into each sub-directory, using the new
    ''' folder's ID as the target.
    ''' </summary>
    Friend Async Function POST_UploadFolder(FolderLocalPath As String, UploadToFolderID As String, Optional token As Threading.CancellationToken = Nothing) As Task
        Dim root As New DirectoryInfo(FolderLocalPath)
        ' A missing path or a cancelled token ends the call before anything is created. Each
        ' recursive call checks again, so a cancel stops any further folders from being made.
        If Not root.Exists OrElse token.IsCancellationRequested Then Return
        Try
            ' The local folder is created under the target, then its files and sub-folders go into it.
            Dim created = Await mdfr.Data.Folder(UploadToFolderID).Create(root.Name, True)
            ' The ID from the create response is the target of everything below, so files land
            ' inside the new copy, not beside it.
            Dim NewID = created.response.FolderID
            ' Example: uploading local A, which holds x.txt and a sub-folder B with y.txt, creates
            ' A under the target, puts x.txt in A, then creates B inside A and puts y.txt in B.
            For Each f In root.GetFiles()
                Await mdfr.Data.Folder(NewID).UploadLarge(f.FullName, UploadTypes.FilePath, f.Name, IfAlreadyExist.keep, UPprog_ReportCls, token)
            Next
            For Each d In root.GetDirectories()
                ' Each recursive call has its own Try, so an error inside one sub-folder is shown
                ' and this loop goes on to the next sibling.
                Await POST_UploadFolder(d.FullName, NewID, token)
            Next
        Catch ex As MediafireException
            ' A failure among this folder's files lands here before the sub-folder loop, so that
            ' folder's sub-directories are not uploaded.
            ThrowError(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Uploads the entries ACF.ExtractedStreams holds after its dialog returns OK. Each entry is
    ''' sent from an in-memory byte array, not from a file path.
    ''' </summary>
    Private Async Sub MB_UploadCompressedFile_Click(sender As Object, e As EventArgs) Handles MB_UploadCompressedFile.Click
        If TreeListView1.SelectedItems.Count = 0 Then Return
        Dim selectednode As CustomsItemNode = TreeListView1.SelectedItems(0)
        If selectednode._FileOrFolder = CustomsItemNode.TyPeEnum.File Then Return
        Using ACF As New _AddCompressedFile
            If ACF.ShowDialog() <> DialogResult.OK Then Return
            ProgressIndicator1.Start()
            P_Up_Progress.Visible = True
            Dim token = UploadCancellation.Token
            Try
                For Each itm In ACF.ExtractedStreams
                    ' Each entry goes under its ByteArrName with IfAlreadyExist.keep. The first
                    ' failure ends the loop and skips the refresh.
                    Await mdfr.Data.Folder(selectednode._ID).Upload(itm.ByteArr, UploadTypes.BytesArry, itm.ByteArrName, IfAlreadyExist.keep, UPprog_ReportCls, token)
                Next
                Await RefreshAfterTaskFire(selectednode, True)
            Catch ex As MediafireException
                ThrowError(ex.Message)
            End Try
            ProgressIndicator1.Stop()
            P_Up_Progress.Visible = False
        End Using
    End Sub

    ''' <summary>
    ''' Starts remote uploads of URLs typed into the _AddUrls dialog. The target is the selected
    ''' folder or, when a file is selected, the folder that holds it.
    ''' </summary>
    Private Async Sub MB_UploadUrl_Click(sender As Object, e As EventArgs) Handles MB_UploadUrl.Click
        If TreeListView1.SelectedItems.Count = 0 Then Return

        Dim selectednode As CustomsItemNode = TreeListView1.SelectedItems(0)
        ' The handler returns when the node's Text is Nothing.
        If Not selectednode.Text IsNot Nothing Then Return

        ' Assigning Parent back to the CustomsItemNode variable makes the later calls use the
        ' folder's ID.
        If selectednode._FileOrFolder = CustomsItemNode.TyPeEnum.File Then selectednode = selectednode.Parent
        Using M As New _AddUrls
            M.Text = MB_UploadUrl.Text
            M.CB_Shorten.Checked = False
            ' The dialog has no OK button: the URLs it holds when closed are sent.
            M.ShowDialog()
            ' Blank lines are dropped and the rest are trimmed, so the lines "  a  ", "" and "b"
            ' give the list "a", "b".
            Dim Urls = M.T_UrlsLines.Lines.Where(Function(u) Not String.IsNullOrWhiteSpace(u)).Select(Function(u) u.Trim).ToList
            If Urls.Count = 0 Then Return
            ProgressIndicator1.Start()
            Try
                ' With the UploadMagnet API key of the options' RemoteUpload tab, UploadMagnet fetches the URLs into
                ' the MediaFire account; without one, MediaFire's own web upload fetches them into the folder.
                Dim UploadMagnet = ReadOnlySettings.CLoginAPI.Select.Single.UploadMagnet(CloudsLoginAPI.Enums.SingleWith.Selected, "Selected")
                ' The UploadMagnet entry is used only when it exists and has a non-empty ApiKey.
                ' Otherwise the MediaFire branch runs.
                If UploadMagnet IsNot Nothing AndAlso Not String.IsNullOrEmpty(UploadMagnet.ApiKey) Then
                    Dim Jobs As New List(Of String)
                    For Each Url In Urls
                        ' Each URL gets its own request, and the returned job strings are joined
                        ' into the status line. No listing is polled on this branch.
                        Jobs.Add(Await New DorsaRa.XClient(New DorsaRa.GetToken.loginSession).APIRemoteUpload(UploadMagnet.ApiKey, Url, DorsaRa.UPMutilities.FileShareTagEnum.MediaFire))
                    Next
                    L_status.Text = $"UploadMagnet : <{String.Join(",", Jobs)}> remote upload started"
                Else
                    For Each Url In Urls
                        ' Each URL is submitted in turn. The call only queues the fetch, which is
                        ' why the folder is listed again below.
                        Await mdfr.Data.Folder(selectednode._ID).UploadRemotly(Url)
                    Next
                    ' The folder is listed again until every file is in it (at most a minute).
                    Dim Names = Urls.Select(Function(u) Path.GetFileName(u)).ToList
                    ' The expected names are the last path segment of each URL, so a URL ending in
                    ' "/dir/a.zip" is looked for as "a.zip".
                    For i = 1 To 60
                        Await RefreshAfterTaskFire(selectednode)
                        ' Every name must be a direct child of the folder. If one never appears,
                        ' the loop ends after 60 passes and the status is left unchanged.
                        If Names.All(Function(n) selectednode.Nodes.Cast(Of CustomsItemNode).Any(Function(c) c._Name = n)) Then
                            L_status.Text = $"<{String.Join(",", Names)}> Uploaded" : Exit For
                        End If
                        ' The delay comes after the check, so a folder that is already complete on
                        ' the first listing ends the loop without waiting.
                        Await Task.Delay(1000)
                    Next
                End If
            Catch ex As Exception
                ' This Catch takes any Exception, so failures from either service end in
                ' ThrowError.
                ThrowError(ex.Message)
            End Try
            ProgressIndicator1.Stop()
        End Using
    End Sub



    Private Sub TreeListViewOnDragOver(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles TreeListView1.DragOver

        If e.Data.GetDataPresent(DataFormats.FileDrop) AndAlso ReadOnlySettings.opt.UploadingFilesByDragDrop Then
            ' Only shell file drops, and only with the upload-by-drag-drop option on, get an effect. Without one the list does not raise DragDrop.
            e.Effect = DragDropEffects.Move
        End If

    End Sub

    ''' <summary>
    ''' Uploads shell-dropped files into the selected folder row. The row under the drop point is
    ''' not used to choose the target.
    ''' </summary>
    Private Async Sub TreeListViewOnDragDrop(sender As Object, e As DragEventArgs) Handles TreeListView1.DragDrop
        If TreeListView1.SelectedItems.Count = 0 OrElse Not e.Data.GetDataPresent(DataFormats.FileDrop) Then Return
        Dim selectednode As CustomsItemNode = TreeListView1.SelectedItems(0)
        If selectednode._FileOrFolder = CustomsItemNode.TyPeEnum.File Then Return
        ' FileDrop data is a string array of local paths, and UploadFiles takes it as it is.
        Await UploadFiles(CType(e.Data.GetData(DataFormats.FileDrop), String()), selectednode)
    End Sub


    ''' <summary>
    ''' Replaces the content of the selected file on MediaFire with a chosen local file.
    ''' </summary>
    Private Async Sub MB_Update_Click(sender As Object, e As EventArgs) Handles MB_Update.Click
        If TreeListView1.SelectedItems.Count = 0 Then Return
        Dim _Node As CustomsItemNode = TreeListView1.SelectedItems(0)
        ' Only a file's content can be replaced.
        If _Node._FileOrFolder <> CustomsItemNode.TyPeEnum.File Then Return
        Using _Fileopen As New OpenFileDialog
            If _Fileopen.ShowDialog() <> DialogResult.OK Then Return
            Try
                ' The node's current name is passed along with the local path, and progress goes
                ' through the same reporter as uploads. No cancellation token is given, so the
                ' cancel button does not reach this transfer.
                Await mdfr.Data.File(_Node._ID).Update(_Fileopen.FileName, UploadTypes.FilePath, _Node._Name, UPprog_ReportCls)
                FuncCore.Logging(LoggingTable.LoggingEnum.Upload, _Node._Name)
                ' Parent is declared as the base node type, so it is cast before the folder
                ' holding the file is reloaded from the server.
                Await RefreshAfterTaskFire(CType(_Node.Parent, CustomsItemNode), True)
            Catch ex As MediafireException
                ThrowError(ex.Message)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' The flag is stored on each node, so repeated clicks on the same node alternate between
    ''' checking and unchecking its direct children. Grandchildren are not touched.
    ''' </summary>
    Private Sub MB_CheckChildNodes_Click(sender As Object, e As EventArgs) Handles MB_CheckChildNodes.Click
        If TreeListView1.SelectedItems.Count = 0 Then Return
        Dim _Node As CustomsItemNode = TreeListView1.SelectedItems(0)
        ' Toggles the checks of the direct children.
        _Node._CheckedChildNodes = Not _Node._CheckedChildNodes
        For Each n As WinControls.ListView.TreeListNode In _Node.Nodes
            n.Checked = _Node._CheckedChildNodes
        Next
    End Sub

    Private Sub MB_Refresh_Click(sender As Object, e As EventArgs) Handles MB_Refresh.Click
        Dim _Node As CustomsItemNode = TreeListView1.SelectedItems(0)
        ' Only folders and the root are refreshed; files are ignored.
        If (_Node._FileOrFolder = CustomsItemNode.TyPeEnum.Directory OrElse
              _Node._FileOrFolder = CustomsItemNode.TyPeEnum.Root) Then

            ' RefreshAfterTaskFire is started without Await, so the handler returns before the
            ' reload ends.
            RefreshAfterTaskFire(_Node, True)
        End If

    End Sub

    ''' <summary>
    ''' Asks MediaFire for a one-time download URL of the selected file, then stores it on the node,
    ''' shows and logs it, and copies it to the clipboard.
    ''' </summary>
    Private Async Sub MB_OneTimeDownloadLink_Click(sender As Object, e As EventArgs) Handles MB_OneTimeDownloadLink.Click
        If TreeListView1.SelectedItems.Count = 0 Then Return
        Dim _Node As CustomsItemNode = TreeListView1.SelectedItems(0)
        If _Node._FileOrFolder = CustomsItemNode.TyPeEnum.File Then
            Try
                ' The dialog's only button closes it; its choices are read then and sent with the request.
                Dim Clipboardtext As String
                Using OTU As New _OneTimeUrl
                    OTU.ShowDialog()
                    ' Num_VaildForMin is read as minutes: a value of 30 gives a 30-minute
                    ' TimeSpan. CB_DestroyAfterUse is sent as it was left when the dialog closed.
                    Dim link = Await mdfr.Share.GetFileOneTimeUseUrl(_Node._ID, OTU.CB_DestroyAfterUse.Checked, TimeSpan.FromMinutes(OTU.Num_VaildForMin.Value))
                    Clipboardtext = link.response.one_time_download
                End Using
                ' The stored link is one of the columns the Excel export writes.
                _Node._OneTimeDownloadLink = Clipboardtext
                L_status.Text = Clipboardtext
                FuncCore.Logging(LoggingTable.LoggingEnum.Share, L_status.Text)
                Clipboard.SetText(Clipboardtext)
            Catch ex As MediafireException
                ThrowError(ex.Message)
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Fetches the direct-download link of the selected file and copies it. Only the first entry of
    ''' the response's links is used.
    ''' </summary>
    Private Async Sub MB_DirectLink_Click(sender As Object, e As EventArgs) Handles MB_DirectLink.Click
        If TreeListView1.SelectedItems.Count = 0 Then Return
        Dim _Node As CustomsItemNode = TreeListView1.SelectedItems(0)
        If _Node._FileOrFolder = CustomsItemNode.TyPeEnum.File Then
            Try
                Dim links = Await mdfr.Share.GetFileLinks(_Node._ID, LinkTypeEnum.direct_download)
                Dim Clipboardtext As String = links.response.links(0).direct_download
                ' Stored on the node, this link feeds the direct link column of the Excel export.
                _Node._Directlink = Clipboardtext
                L_status.Text = Clipboardtext
                FuncCore.Logging(LoggingTable.LoggingEnum.Share, L_status.Text)
                Clipboard.SetText(Clipboardtext)
            Catch ex As MediafireException
                ThrowError(ex.Message)
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Requests direct links for every checked file in one call and copies them to the clipboard,
    ''' one per line.
    ''' </summary>
    Private Async Sub DirectLinkOfAllCheckedItemsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DirectLinkOfAllCheckedItemsToolStripMenuItem.Click
        ' Folders among the checked items are dropped, so when only folders are checked the
        ' handler returns before any request.
        Dim _List = GetCheckedNodes().Where(Function(n) n._FileOrFolder = CustomsItemNode.TyPeEnum.File).Select(Function(n) n._ID).ToList
        If _List.Count = 0 Then Return
        ProgressIndicator1.Start()
        Try
            Dim links = Await mdfr.Share.GetFilesLinks(_List, LinkTypeEnum.direct_download)
            ' Links are joined in the order of the response, not the order of the checked rows.
            Dim Clipboardtext As String = String.Join(Environment.NewLine, links.response.links.Select(Function(l) l.direct_download))
            ' Loops over every checked node, folders included, and matches response links by
            ' quickkey against _ID. A node without a match keeps its earlier _Directlink, because
            ' If returns the second value when the first is Nothing.
            For Each n In GetCheckedNodes() : n._Directlink = If(links.response.links.FirstOrDefault(Function(l) l.quickkey = n._ID)?.direct_download, n._Directlink) : Next
            ' The count is the number of file IDs requested, not the number of links returned.
            L_status.Text = $"<{_List.Count}> direct links copied"
            FuncCore.Logging(LoggingTable.LoggingEnum.Share, Clipboardtext)
            Clipboard.SetText(Clipboardtext)
        Catch ex As MediafireException
            ThrowError(ex.Message)
        End Try
        ProgressIndicator1.Stop()
    End Sub

    ''' <summary>
    ''' Wraps the selected node in a one-element list so SetPrivacy handles a single item the same
    ''' way as a checked batch.
    ''' </summary>
    Private Async Sub MB_SetPublic_Click(sender As Object, e As EventArgs) Handles MB_SetPublic.Click
        If TreeListView1.SelectedItems.Count = 0 Then Return
        Dim _node As CustomsItemNode = TreeListView1.SelectedItems(0)
        Await SetPrivacy({_node}.ToList, PrivacyEnum.public)
    End Sub

    ''' <summary>
    ''' The checked items can include folders, which SetPrivacy sends to the folder endpoint.
    ''' </summary>
    Private Async Sub PublicAllCheckedItemsToolStripMenuItem_Click(sender As Object, e As EventArgs) _
        Handles PublicAllCheckedItemsToolStripMenuItem.Click
        Await SetPrivacy(GetCheckedNodes(), PrivacyEnum.public)
    End Sub

    ''' <summary>
    ''' Single-item counterpart of the checked-items private action.
    ''' </summary>
    Private Async Sub MB_SetPrivate_Click(sender As Object, e As EventArgs) Handles MB_SetPrivate.Click
        If TreeListView1.SelectedItems.Count = 0 Then Return
        Dim _node As CustomsItemNode = TreeListView1.SelectedItems(0)
        Await SetPrivacy({_node}.ToList, PrivacyEnum.private)
    End Sub

    ''' <summary>
    ''' Makes every checked item private, files and folders alike, through the same per-item loop.
    ''' </summary>
    Private Async Sub PrivateAllCheckedItemsToolStripMenuItem_Click(sender As Object, e As EventArgs) _
       Handles PrivateAllCheckedItemsToolStripMenuItem.Click
        Await SetPrivacy(GetCheckedNodes(), PrivacyEnum.private)
    End Sub

    ''' <summary>
    ''' The checked rows of the tree as nodes.
    ''' </summary>
    Friend Function GetCheckedNodes() As List(Of CustomsItemNode)
        ' A new list is built on each call, so it is a snapshot of the checks at that moment.
        Return TreeListView1.CheckedItems.Cast(Of CustomsItemNode)().ToList()
    End Function

    ''' <summary>
    ''' Changes the privacy of each node, one request per item, and recolours it.
    ''' </summary>
    Friend Async Function SetPrivacy(Nodes As List(Of CustomsItemNode), Privacy As PrivacyEnum) As Task
        ' An empty list sends nothing and leaves the indicator and status untouched.
        If Nodes.Count = 0 Then Return
        ProgressIndicator1.Start()
        Try
            For Each n In Nodes
                ' One request per node, each awaited in turn. The first failure ends the loop, so
                ' earlier nodes keep their new privacy and colour while later ones stay unchanged.
                If n._FileOrFolder = CustomsItemNode.TyPeEnum.File Then Await mdfr.Share.ChangeFilePrivacy(n._ID, Privacy) Else Await mdfr.Share.ChangeFolderPrivacy(n._ID, Privacy)
                n._Privacy = Privacy
                ' _Shared follows the privacy: public means shared and private means not shared.
                n._Shared = Privacy = PrivacyEnum.public
                n.ForeColor = If(n._Shared, Color.FromArgb(0, 97, 213), Color.Black)
            Next
            ' Example: three nodes made public show "<3> Items Shared", and made private show "<3>
            ' Items UnShared".
            L_status.Text = String.Format("<{0}> Items {1}", Nodes.Count, If(Privacy = PrivacyEnum.public, "Shared", "UnShared"))
        Catch ex As MediafireException
            ' Here a failure is written to the status line instead of going through ThrowError.
            L_status.Text = ex.Message
        End Try
        ProgressIndicator1.Stop()
    End Function


    ''' <summary>
    ''' Gathers the stored share links of the checked items and shows them both in the status line
    ''' and in the _AddUrls dialog, with its shorten option visible.
    ''' </summary>
    Private Sub ShareAllCheckedItemsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShareAllCheckedItemsToolStripMenuItem.Click
        Dim _List As List(Of CustomsItemNode) = TreeListView1.CheckedItems.Cast(Of CustomsItemNode)().ToList()
        If _List.Count > 0 Then

            ProgressIndicator1.Start()

            ' Checked items without a share link are left out. The status reads "<link1,link2>
            ' Shared".
            Dim Share_Links As List(Of String) = _List.Where(Function(n) Not String.IsNullOrEmpty(n._SharesDirectLink)).Select(Function(n) n._SharesDirectLink).ToList

            ' With no stored link among the checked items the status reads "<> Shared", and the
            ' dialog opens with no lines.
            L_status.Text = "<" & String.Join(",", Share_Links) & "> " & "Shared"


            FuncCore.Logging(LoggingTable.LoggingEnum.Share, L_status.Text, Nothing)

            Using _AddUrls As New _AddUrls
                With _AddUrls
                    .CB_Shorten.Visible = True
                    .L_apptitle.Text = "Public Url"
                    .T_UrlsLines.Lines = Share_Links.ToArray
                End With

                ' Nothing follows from the dialog's result.
                If _AddUrls.ShowDialog() = DialogResult.OK Then
                End If

            End Using
            ProgressIndicator1.Stop()
        End If
    End Sub

#End Region


    ''----------------------------------------------------Banner Send To-----------------------------------------------------

#Region "&Send To.."


    ''' <summary>
    ''' Sends the selected file's direct-download link to IDManLib's link transmitter. The target
    ''' folder comes from the IDMoutput option and the file name from the node.
    ''' </summary>
    Private Async Sub B_SendToIDM_Click(sender As Object, e As EventArgs) Handles B_SendToIDM.Click
        If TreeListView1.SelectedItems.Count = 0 Then Return
        Dim _Node As CustomsItemNode = TreeListView1.SelectedItems(0)
        ' Folder rows are refused, and so is any row whose _Hash is empty.
        If _Node._FileOrFolder <> CustomsItemNode.TyPeEnum.Directory AndAlso
            Not String.IsNullOrEmpty(_Node._Hash) Then
            ProgressIndicator1.Start()
            Try
                Dim links = Await mdfr.Share.GetFileLinks(_Node._ID, LinkTypeEnum.direct_download)
                Dim directLink As String = links.response.links(0).direct_download
                If String.IsNullOrEmpty(directLink) Then Return
                Dim IDMDC As New IDManLib.CIDMLinkTransmitter
                ' Only the URL, local folder and file name are filled in. Referer, cookies, post
                ' data and credentials are Nothing, and the size is 0.
                IDMDC.SendLinkToIDM(sUrl:=directLink, sReferer:=Nothing, sCookies:=Nothing, sPostData:=Nothing, sUsername:=Nothing,
                                    sPassword:=Nothing, sLocalPath:=ReadOnlySettings.opt.IDMoutput, sLocalFileName:=_Node._Name, lFilesize:=0)
            Catch ex As Exception
                ThrowError(ex.Message)
            End Try
            ProgressIndicator1.Stop()
        End If
    End Sub


    ''' <summary>
    ''' Asks Dropbox, through ExpClnt, to save the file from its MediaFire direct link at the
    ''' Dropbox root under the node's text.
    ''' </summary>
    Private Async Sub MB_Dropbox_Click(sender As Object, e As EventArgs) Handles MB_Dropbox.Click
        If TreeListView1.SelectedItems.Count = 0 Then Return
        Dim _Node As CustomsItemNode = TreeListView1.SelectedItems(0)
        If _Node._FileOrFolder <> CustomsItemNode.TyPeEnum.Directory AndAlso
            Not String.IsNullOrEmpty(_Node._Hash) Then
            ProgressIndicator1.Start()
            Try
                Dim links = Await mdfr.Share.GetFileLinks(_Node._ID, LinkTypeEnum.direct_download)
                Dim directLink As String = links.response.links(0).direct_download
                If String.IsNullOrEmpty(directLink) Then Return
                ' A node whose text is "a.zip" is saved as "/a.zip".
                Await ExpClnt.DropBox_Save(directLink, "/" & _Node.Text)
                L_status.Text = "Dropbox : Save from mediafire(URL) Done"
            Catch ex As Exception
                ThrowError(ex.Message)
            End Try
            ProgressIndicator1.Stop()
        End If
    End Sub


    ''' <summary>
    ''' Asks pCloud, through ExpClnt, to fetch the file from its MediaFire direct link under the
    ''' node's text.
    ''' </summary>
    Private Async Sub MB_PCloud_Click(sender As Object, e As EventArgs) Handles MB_PCloud.Click
        If TreeListView1.SelectedItems.Count = 0 Then Return
        Dim _Node As CustomsItemNode = TreeListView1.SelectedItems(0)
        If _Node._FileOrFolder <> CustomsItemNode.TyPeEnum.Directory AndAlso
            Not String.IsNullOrEmpty(_Node._Hash) Then
            ProgressIndicator1.Start()
            Try
                Dim links = Await mdfr.Share.GetFileLinks(_Node._ID, LinkTypeEnum.direct_download)
                Dim directLink As String = links.response.links(0).direct_download
                If String.IsNullOrEmpty(directLink) Then Return
                ' A False result leaves the status unchanged and raises no error.
                If Await ExpClnt.pCloud_Save(directLink, _Node.Text) Then
                    L_status.Text = "PCloud : Save from mediafire(URL) Done"
                End If
            Catch ex As Exception
                ThrowError(ex.Message)
            End Try
            ProgressIndicator1.Stop()
        End If
    End Sub


    ''' <summary>
    ''' Sends the file's MediaFire direct link to Fembed through ExpClnt. Only the link is passed,
    ''' not the node's name.
    ''' </summary>
    Private Async Sub MB_Fembed_Click(sender As Object, e As EventArgs) Handles MB_Fembed.Click
        If TreeListView1.SelectedItems.Count = 0 Then Return
        Dim _Node As CustomsItemNode = TreeListView1.SelectedItems(0)
        If _Node._FileOrFolder <> CustomsItemNode.TyPeEnum.Directory AndAlso
            Not String.IsNullOrEmpty(_Node._Hash) Then
            ProgressIndicator1.Start()
            Try
                Dim links = Await mdfr.Share.GetFileLinks(_Node._ID, LinkTypeEnum.direct_download)
                Dim directLink As String = links.response.links(0).direct_download
                If String.IsNullOrEmpty(directLink) Then Return
                Await ExpClnt.Fembed_Save(directLink)
                L_status.Text = "Fembed : Save from mediafire(URL) Done"
            Catch ex As Exception
                ThrowError(ex.Message)
            End Try
            ProgressIndicator1.Stop()
        End If
    End Sub

    ''' <summary>
    ''' Hands the file's direct link to the Mirrored remote upload. When the reply carries a ticket,
    ''' a status listing by ticket may start.
    ''' </summary>
    Private Async Sub B_SendToMirrored_Click(sender As Object, e As EventArgs) Handles B_SendToMirrored.Click
        If TreeListView1.SelectedItems.Count = 0 Then Return
        Dim _Node As CustomsItemNode = TreeListView1.SelectedItems(0)
        If _Node._FileOrFolder <> CustomsItemNode.TyPeEnum.Directory AndAlso
            Not String.IsNullOrEmpty(_Node._Hash) Then
            ProgressIndicator1.Start()
            Try
                Dim links = Await mdfr.Share.GetFileLinks(_Node._ID, LinkTypeEnum.direct_download)
                Dim directLink As String = links.response.links(0).direct_download
                If String.IsNullOrEmpty(directLink) Then Return
                ' The reply is read as a JObject. One without a "ticket" item changes nothing
                ' visible.
                Dim res As JObject = Await ExpClnt.Mirrored_AddRemote(directLink)
                If res IsNot Nothing AndAlso res.Item("ticket") IsNot Nothing Then
                    L_status.Text = "mirrored : Save from mediafire(URL) Done"
                    ' A listing by ticket starts only when no entry in InProcess has a "LastList" key.
                    Dim getChk = CloudsLoginAPI.MirRoredMe.InProcess.Where(Function(n) n.ContainsKey("LastList"))
                    ' The ticket item is cast to JArray before it is passed to the listing call.
                    If getChk Is Nothing OrElse getChk.Count = 0 Then Await CloudsLoginAPI.MirRoredMe.ListUploadStatus_bytickets(CType(res.Item("ticket"), JArray))
                End If
            Catch ex As Exception
                ThrowError(ex.Message)
            End Try
            ProgressIndicator1.Stop()
        End If
    End Sub

    ''' <summary>
    ''' A new EClient is built on every read, so the current proxy settings and timeout apply each
    ''' time and no client is shared between calls. A DownloadingUploadingTimeout of 30 gives a
    ''' 30-minute timeout.
    ''' </summary>
    Public ReadOnly Property ExpClnt As ExportToCloud.EClient
        Get
            ' The proxy values are copied from the options on each read, so a change in options
            ' reaches the next export call.
            Dim _Proxy As ExportToCloud.ProxyConfig = New ExportToCloud.ProxyConfig With {
                .ProxyIP = ReadOnlySettings.opt.ProxyIP,
                .ProxyPort = ReadOnlySettings.opt.ProxyPort,
                .ProxyUsername = ReadOnlySettings.opt.ProxyUsername,
                .ProxyPassword = ReadOnlySettings.opt.ProxyPassword,
                .SetProxy = ReadOnlySettings.opt.SetProxy}
            ' Stored logins are read from CLogins.db in the Settings folder beside the executable.
            Return New ExportToCloud.EClient(Application.StartupPath & "\Settings\CLogins.db", _Proxy,
                                             TimeSpan.FromMinutes(ReadOnlySettings.opt.DownloadingUploadingTimeout), False)
        End Get
    End Property

    ''' <summary>
    ''' Exports the selected file to the cloud picked from the drop-down. Its MediaFire direct link
    ''' is sent as a URL, together with the node's name.
    ''' </summary>
    Private Async Sub TSDDB_ExportTo_DropDownItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) _
        Handles TSDDB_ExportTo.DropDownItemClicked
        If TreeListView1.SelectedItems.Count = 0 Then Return
        Dim _Node As CustomsItemNode = TreeListView1.SelectedItems(0)
        If _Node._FileOrFolder = CustomsItemNode.TyPeEnum.Directory Then Return
        ' Each drop-down item's Tag holds its CloudEnum value, which chooses the target cloud.
        Dim Cloud = CType(e.ClickedItem.Tag, CloudEnum)
        ProgressIndicator1.Start()
        Try
            Dim links = Await mdfr.Share.GetFileLinks(_Node._ID, LinkTypeEnum.direct_download)
            ' Each read of ExpClnt builds its own client, so this export runs on a client of its
            ' own. links(0) is the first link returned.
            Dim res = Await ExpClnt.Export.ExportTo(Cloud, links.response.links(0).direct_download, SentFileType.Url, _Node._Name, _RCls)
            ' ExportTo answers Nothing for a cloud it has no case for.
            If res Is Nothing Then Throw ExceptionCls.CreateException($"{Cloud} : Export To does not handle this cloud.", "NotAvailable")
            ' The status shows the URL from the result when it has one, and the file name
            ' otherwise.
            L_status.Text = $"{Cloud} : Exported {If(res.Url, _Node._Name)}"
        Catch ex As Exception
            ThrowError(ex.Message)
        End Try
        ProgressIndicator1.Stop()
    End Sub


#End Region

    ''' <summary>
    ''' Checks for an empty selection, which Properties itself does not do.
    ''' </summary>
    Private Async Sub MB_Properties_Click(sender As Object, e As EventArgs) Handles MB_Properties.Click
        If TreeListView1.SelectedItems.Count = 0 Then Return
        Properties()
    End Sub

    ''' <summary>
    ''' Builds a property object from the selected node and hands it to the grid. The values are
    ''' copied, so later changes to the node show only when Properties runs again.
    ''' </summary>
    Public Sub Properties()
        Dim _Node As CustomsItemNode = TreeListView1.SelectedItems(0)
        Dim _FileProperty As FileProperty
        Dim _FolderProperty As FolderProperty

        ' Root nodes match neither branch and leave the grid showing the previous object.
        If _Node._FileOrFolder = CustomsItemNode.TyPeEnum.File Then

            ' Size is the node's preformatted string, not a byte count, and Type is filled even
            ' though the grid hides it.
            _FileProperty = New FileProperty With {.ID = _Node._ID,
                                                      .Name = _Node._Name,
                                                      .Size = _Node._Size_Str,
                                                      .Path = _Node.FullPath,
                                                      .Privacy = _Node._Privacy.ToString,
                                                      .CreatedDate = _Node._CreatedDate,
                                                      .DownloadsCounter = _Node._DownloadsCount,
                                                      .ViewsCounter = _Node._ViewsCount,
                                                      .Hash = _Node._Hash,
                                                      .MediaType = _Node._MediaType,
                                                      .Type = _Node._Type,
                                                      .PublicLink = _Node._SharesDirectLink}
            Me.PropertyGridEx1.SelectedObject = _FileProperty

        ElseIf _Node._FileOrFolder = CustomsItemNode.TyPeEnum.Directory Then
            ' MaxDepth and OwnerKey are not set here and show empty in the grid.
            _FolderProperty = New FolderProperty With _
                                        {
                                        .ID = _Node._ID,
                                         .Name = _Node._Name,
                                          .Size = _Node._Size_Str,
                                        .Path = _Node.FullPath,
                                        .Privacy = _Node._Privacy.ToString,
                                        .CreatedDate = _Node._CreatedDate,
                                        .SubFoldersCounter = _Node._SubFoldersCount,
                                        .SubFilesCounter = _Node._SubFilesCount
                                         }

            ' This replaces any object the grid showed before, including one from a file.
            Me.PropertyGridEx1.SelectedObject = _FolderProperty

        End If
    End Sub

    ''' <summary>
    ''' Checks whether the target folder on MediaFire holds a file with the same name as a chosen
    ''' local file. Only the name is compared, not the content.
    ''' </summary>
    Private Async Sub MB_CheckifFileExists_Click(sender As Object, e As EventArgs) Handles MB_CheckifFileExists.Click
        If TreeListView1.SelectedItems.Count = 0 Then Return
        Dim _Node As CustomsItemNode = TreeListView1.SelectedItems(0)
        ' A selected file stands for the folder that holds it.
        If _Node._FileOrFolder = CustomsItemNode.TyPeEnum.File Then _Node = _Node.Parent
        Using M As New OpenFileDialog
            If M.ShowDialog() <> DialogResult.OK Then Return
            ProgressIndicator1.Start()
            Try
                ' The local path is cut to its file name first, so "C:\x\a.txt" is looked up as
                ' "a.txt". A non-null FileMetaData counts as found.
                Dim result = Await mdfr.Data.Folder(_Node._ID).GetFileMetadataByFilename(Path.GetFileName(M.FileName), True)
                L_status.Text = If(result.FileMetaData IsNot Nothing, "File exists: ", "File does not exist: ") & Path.GetFileName(M.FileName)
            Catch ex As MediafireException
                ThrowError(ex.Message)
            End Try
            ProgressIndicator1.Stop()
        End Using
    End Sub


    ''' <summary>
    ''' Checks whether the target folder on MediaFire holds a folder named like a chosen local
    ''' folder.
    ''' </summary>
    Private Async Sub MB_CheckifFolderExists_Click(sender As Object, e As EventArgs) Handles MB_CheckifFolderExists.Click
        If TreeListView1.SelectedItems.Count = 0 Then Return
        Dim _Node As CustomsItemNode = TreeListView1.SelectedItems(0)
        ' A selected file stands for the folder that holds it.
        If _Node._FileOrFolder = CustomsItemNode.TyPeEnum.File Then _Node = _Node.Parent
        Using M As New FolderBrowserDialog
            If M.ShowDialog(Me) <> DialogResult.OK Then Return
            ProgressIndicator1.Start()
            Try
                ' GetFileName on a folder path gives its last segment, so "C:\x\Photos" is looked
                ' up as "Photos".
                Dim name = Path.GetFileName(M.SelectedPath)
                L_status.Text = If(Await mdfr.Data.Folder(_Node._ID).Exists(name), "Folder exists: ", "Folder does not exist: ") & name
            Catch ex As MediafireException
                ThrowError(ex.Message)
            End Try
            ProgressIndicator1.Stop()
        End Using
    End Sub


    ''-----------------------------------------------------EXPORT DATA---------------------------------------------------------

#Region "&Export Data"

    ''' <summary>
    ''' Writes the checked items to a new Excel workbook with a single sheet.
    ''' </summary>
    Private Sub ExcelToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ExcelToolStripMenuItem1.Click
        ' The indicator starts before the dialog and stops after the With block, so it also runs
        ' while the dialog is open and stops after a cancel.
        ProgressIndicator1.Start()

        Dim FDSC As New VistaSaveFileDialog
        With FDSC
            .Filter = "Excel 2007+|*.xlsx"
            .Title = "Save Excel File"
            .AddExtension = True
            .FilterIndex = 0
            .SupportMultiDottedExtensions = False
            .DefaultExt = ".xlsx"

            ' The export goes ahead only on OK with a non-empty file name.
            If Not (.ShowDialog <> DialogResult.OK OrElse String.IsNullOrEmpty(.FileName)) Then
#Disable Warning BC42016

                ' Cast is lazy, so the checked rows are read when the content list below is built.
                Dim checkedNodes = TreeListView1.CheckedItems.Cast(Of CustomsItemNode)()
#Enable Warning BC42016
                ' One row is written per checked item, with no header. The columns are path, link,
                ' direct link, one-time link, share link, size, ID, created date and hash.
                ' LoadFromArrays starts at A1.
                Dim content = checkedNodes. _
                    Select(Function(n) New String() {n.FullPath, (n._link),
                                                              (n._Directlink),
                                                              (n._OneTimeDownloadLink),
                                                              (n._SharesDirectLink), (n._Size_Str), (n._ID), (n._CreatedDate), (n._Hash)}).ToList


                ' Deleting first makes the package start an empty workbook instead of loading the
                ' existing file.
                If File.Exists(.FileName) Then File.Delete(.FileName)
                Dim _FileInfo = New FileInfo(.FileName)

                ' ExcelPackage writes the Open XML workbook format whatever extension was chosen.
                Using package = New OfficeOpenXml.ExcelPackage(_FileInfo)
                    Dim Sheet = package.Workbook.Worksheets.Add("MediaFire_Sheet")
                    Sheet.Cells.LoadFromArrays(content) ' Add your list to the sheet
                    ' Save writes the workbook; nothing is on disk before this call.
                    package.Save()

                End Using
                ' The count is the number of rows written: five checked items report "5 items
                ' successfully exported".
                L_status.Text = content.Count & " items successfully exported"
            End If

        End With
        ProgressIndicator1.Stop()

    End Sub

    ''' <summary>
    ''' Writes the name, size and created date of each checked item as one comma-separated line in a
    ''' text file.
    ''' </summary>
    Private Sub TxtToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles TxtToolStripMenuItem1.Click
        Dim FDSC As New SaveFileDialog
        With FDSC
            .Title = "Save Text File"
            .Filter = "Text File (.txt) | *.txt"

            If .ShowDialog <> DialogResult.OK Then Return
            If String.IsNullOrEmpty(.FileName) Then Return
            ' StreamWriter replaces any existing file with the same name.
            Using OBJtextwrite As New StreamWriter(.FileName)
                ' Counts the lines written so far, for the progress text.
                Dim count As Integer = 0
                For Each _Node As CustomsItemNode In TreeListView1.CheckedItems
                    ' A field with a comma, quote or line break is quoted, so each row keeps
                    ' three columns.
                    OBJtextwrite.WriteLine("{0},{1},{2}",
                                                  FuncCore.CsvField(_Node.Text),
                                                  FuncCore.CsvField(_Node._Size_Str),
                                                  FuncCore.CsvField(_Node._CreatedDate))


                    count += 1
                    Status(L_status)
                    ' Example: after the second of four checked items the status reads "2/4 items
                    ' successfully exported".
                    L_status.Text = count & "/" & TreeListView1.CheckedItems.Count _
                                             & " items successfully exported"

                Next
            End Using

        End With
    End Sub


#End Region

    ''' <summary>
    ''' Flattens every node of the tree through FlattenTree2, so it uses that method's level-first
    ''' order.
    ''' </summary>
    Public Function FlattenTree(ByVal tv As WinControls.ListView.TreeListView) As IEnumerable(Of CustomsItemNode)
        Return FlattenTree2(tv.Nodes)
    End Function


    Public Function FlattenTree2(ByVal coll As WinControls.ListView.Collections.TreeListNodeCollection) _
        As IEnumerable(Of CustomsItemNode)
        ' This is lazy and goes level first within each call: all nodes of a collection come
        ' before any of their descendants. For roots A (child A1) and B (child B1) the order is A,
        ' B, A1, B1. Each enumeration walks the tree again.
        Return coll.Cast(Of CustomsItemNode).Concat((coll.Cast(Of CustomsItemNode).SelectMany  _
                (Function(i As CustomsItemNode) FlattenTree2(i.Nodes))))
    End Function

    ''' <summary>
    ''' Walks each top-level node with the node overload and appends the results, so the whole tree
    ''' comes out depth first, one root's subtree after another.
    ''' </summary>
    Public Shared Function GetAllNodes(ByVal _self As WinControls.ListView.TreeListView) As List(Of CustomsItemNode)
        Dim lst As New List(Of CustomsItemNode)
        For Each node As CustomsItemNode In _self.Nodes
            lst.AddRange(GetAllNodes(node))
        Next
        Return lst
    End Function

    ''' <summary>
    ''' This is depth first, parent before children: a node is followed by its whole subtree before
    ''' its next sibling. For roots A (child A1) and B (child B1) the result is A, A1, B, B1, which
    ''' differs from FlattenTree2.
    ''' </summary>
    Public Shared Function GetAllNodes(ByVal _self As CustomsItemNode) As List(Of CustomsItemNode)
        Dim lst As New List(Of CustomsItemNode)
        lst.Add(_self)
        For Each node As CustomsItemNode In _self.Nodes
            lst.AddRange(GetAllNodes(node))
        Next

        Return lst
    End Function


    Private Sub TreeListView1_AfterCheckStateChanged(sender As Object, e As WinControls.ListView.EventArgClasses.ContainerListViewEventArgs) Handles TreeListView1.AfterCheckStateChanged
        ' The checked-items toolbar is usable only while at least one item is checked.
        ToolStrip_Checked.Enabled = TreeListView1.CheckedItems.Count > 0
    End Sub

    Private Sub TreeListView1_AfterSelect_1(sender As Object, e As WinControls.ListView.EventArgClasses.ContainerListViewEventArgs) Handles TreeListView1.AfterSelect
        ' The event item is cast to CustomsItemNode before its path is used.
        Dim selected = CType(e.Item, CustomsItemNode)
        ' Each selection updates both the breadcrumb path and the property grid.
        CrumbEX1.FullPath = selected.FullPath

        Properties()
    End Sub



    Private Async Sub TreeListView1_ContextMenuRequested(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles TreeListView1.ContextMenuRequested
        ' The status shows the path only for a single selected file. Multiple selections and
        ' folders leave it unchanged.
        If TreeListView1.SelectedItems Is Nothing OrElse TreeListView1.SelectedItems.Count = 0 Then Return

        If TreeListView1.SelectedItems.Count = 1 Then


            Dim _Node As CustomsItemNode = TreeListView1.SelectedItems(0)

            If _Node._FileOrFolder = CustomsItemNode.TyPeEnum.File Then
                Status(L_status)

                L_status.Text = _Node.FullPath & " Selected "

            End If


        End If

    End Sub


    Private Sub B_UploadBasket_Click(sender As Object, e As EventArgs) Handles B_UploadBasket.Click


        ' Checked shows the basket window; unchecked closes it.
        If B_UploadBasket.Checked Then
            _UploadBasket.Show()
        ElseIf Not B_UploadBasket.Checked Then
            _UploadBasket.Close()
        End If

    End Sub

    ''' <summary>
    ''' Clears the tree before searching, so the results replace the current listing.
    ''' </summary>
    Private Async Sub T_SearchKeyword_BTNButtonClicked(sender As Object, e As System.EventArgs) Handles T_SearchKeyword.BTNButtonClicked
        TreeListView1.Nodes.Clear()
        Await searchFILEs()
    End Sub


    ''' <summary>
    ''' Prepares the search controls: the type filter is filled with the names of FilesFilterEnum,
    ''' and the scope picker gets its icon and height.
    ''' </summary>
    Sub SreachPreparing()

        ' Enum.GetValues returns the members sorted by value, so index 0 selects the lowest-valued
        ' filter.
        CBox_type.Items.AddRange(System.Enum.GetValues(GetType(FilesFilterEnum)).Cast(Of FilesFilterEnum).Select(Function(n) n.ToString).ToArray)
        CBox_type.SelectedIndex = 0

        ' The image is read from a memory stream built from the embedded base64 text.
        Dim img As System.Drawing.Image = System.Drawing.Image.FromStream(New System.IO.MemoryStream(Global.System.Convert.FromBase64String(
            "iVBORw0KGgoAAAANSUhEUgAAAA0AAAANCAYAAABy6+R8AAAAAXNSR0IArs4c6QAAAARnQU1BAACxjwv8YQUAAAAJcEhZcwAADsMAAA7DAcdvqGQAAACISURBVChTY6Av+LeAof7/AoYzIPxvPsPpfwsZ7KFSuMG/zYJf/++X/Q/D//bL/vl3QP4tBt4tuRKqBajpmOq//6c0/hPC/46r/oVqAWo6qf4NmyJ0DFIH1cLA8P+kxgdsijAwUB1UCz01/Tul/harIjQMUgfVAgoIjVqg4BlCGKQOqoUugIEBAIbCCHxQF0mAAAAAAElFTkSuQmCC")))

        Dim mylist As New ImageList
        ' The decoded image is the only entry in the list, at index 0.
        mylist.Images.Add(0, img)

        ' The one-image list is attached to the scope picker.
        TreeComboBox1.Images = mylist

        ' The picker's height is fixed at 29 pixels.
        TreeComboBox1.Height = 29

    End Sub

    ''' <summary>
    ''' The scope picker is rebuilt on every open, so folders loaded since the last open appear in
    ''' it.
    ''' </summary>
    Private Sub TreeComboBox1_DropDown(sender As Object, e As EventArgs) Handles TreeComboBox1.DropDown
        ' The scope picker is filled from the folders already in the tree.
        If TreeListView1.Nodes.Count > 0 Then
            TreeComboBox1.Nodes.Clear()
            Search.CopyTreeNodes(TreeListView1, TreeComboBox1)
            ' The first copied node becomes the default scope on every open, replacing any earlier
            ' choice.
            TreeComboBox1.SelectedNode = TreeComboBox1.Nodes(0)
        End If
    End Sub


    ''*************************************** Usage count********************************************

    Private Sub L_UsageResult_Click(sender As Object, e As EventArgs) Handles L_UsageResult.Click
        ' The summary fills itself when it loads (_AccountSummary_Load).
        Using f As New _AccountSummary : f.ShowDialog() : End Using
    End Sub


    ''' <summary>
    ''' The menu item and the toolbar button both open the recycle bin. Nothing follows from the
    ''' dialog's result.
    ''' </summary>
    Private Sub MB_RecycleBinList_Click(sender As Object, e As EventArgs) Handles MB_RecycleBinList.Click, TSB_RecycleBin.Click
        Dim frmrecyclebin = New _RecycleBin

        If frmrecyclebin.ShowDialog() = DialogResult.OK Then
        End If
    End Sub


    ''' <summary>
    ''' Opens the public links dialog. Nothing follows from its result.
    ''' </summary>
    Private Sub MB_ListPublicUrls_Click(sender As Object, e As EventArgs) Handles MB_ListPublicUrls.Click
        Dim frmaccountpublic = New _AccountPublicLinks

        If frmaccountpublic.ShowDialog() = DialogResult.OK Then
        End If
    End Sub

End Class


Partial Public Class MainForm

    ''' <summary>
    ''' Read-only view of a file's details for PropertyGridEx1. Properties fills it from the
    ''' selected node each time it runs.
    ''' </summary>
    Class FileProperty

        ''' <summary>
        ''' The number prefixes make the PropertyGrid's alphabetical category sort show the fields
        ''' in this order. "10." sorts after "09." only because both digits are written, and "07" is
        ''' not used in this class.
        ''' </summary>
        <Category("01. Identifer")>
        <Browsable(True)>
        <DisplayName("ID")>
        <[ReadOnly](True)>
        <Description("ID")>
        <TypeConverter(GetType(ExpandableObjectConverter))>
        Public Property ID As String


        <Category("02. FileName")>
        <Browsable(True)>
        <DisplayName("Name")>
        <[ReadOnly](True)>
        <Description("Name")>
        <TypeConverter(GetType(ExpandableObjectConverter))>
        Public Property Name As String

        <Category("03. FileSize")>
        <Browsable(True)>
        <DisplayName("Size")>
        <[ReadOnly](True)>
        <Description("Size")>
        <TypeConverter(GetType(ExpandableObjectConverter))>
        Public Property Size As String

        <Category("04. FilePath")>
        <Browsable(True)>
        <DisplayName("Path")>
        <[ReadOnly](True)>
        <Description("Path")>
        <TypeConverter(GetType(ExpandableObjectConverter))>
        Public Property Path As String

        <Category("05. Privacy State")>
        <Browsable(True)>
        <DisplayName("Privacy")>
        <[ReadOnly](True)>
        <Description("Privacy")>
        <TypeConverter(GetType(ExpandableObjectConverter))>
        Public Property Privacy As String


        <Category("06. CreatedDate")>
        <Browsable(True)>
        <DisplayName("CreatedDate")>
        <[ReadOnly](True)>
        <Description("CreatedDate")>
        <TypeConverter(GetType(ExpandableObjectConverter))>
        Public Property CreatedDate As String


        <Category("08. DownloadsCounter")>
        <Browsable(True)>
        <DisplayName("DownloadsCounter")>
        <[ReadOnly](True)>
        <Description("")>
        <TypeConverter(GetType(ExpandableObjectConverter))>
        Public Property DownloadsCounter As String


        <Category("09. ViewsCounter")>
        <Browsable(True)>
        <DisplayName("ViewsCounter")>
        <[ReadOnly](True)>
        <Description("")>
        <TypeConverter(GetType(ExpandableObjectConverter))>
        Public Property ViewsCounter As String

        <Category("10. Hash File")>
        <Browsable(True)>
        <DisplayName("Hash")>
        <[ReadOnly](True)>
        <Description("")>
        <TypeConverter(GetType(ExpandableObjectConverter))>
        Public Property Hash As String


        ''' <summary>
        ''' This is hidden from the grid but is still filled from _Node._Type.
        ''' </summary>
        <Browsable(False)>
        Property Type As String

        <Category("11. MediaType")>
        <Browsable(True)>
        <DisplayName("MediaType")>
        <[ReadOnly](True)>
        <Description("MediaType")>
        <TypeConverter(GetType(ExpandableObjectConverter))>
        Public Property MediaType As String


        <Category("12. Public Link")>
        <Browsable(True)>
        <DisplayName("Public Link")>
        <[ReadOnly](True)>
        <Description("Public Link")>
        <TypeConverter(GetType(ExpandableObjectConverter))>
        Public Property PublicLink As String

    End Class

    ''' <summary>
    ''' Read-only view of a folder's details for the property grid. Its categories run from 01 to 10
    ''' without a gap, so the grid shows them in that order.
    ''' </summary>
    Class FolderProperty

        <Category("01. Identifer")>
        <Browsable(True)>
        <DisplayName("ID")>
        <[ReadOnly](True)>
        <Description("ID")>
        <TypeConverter(GetType(ExpandableObjectConverter))>
        Public Property ID As String


        <Category("02. Folder Name")>
        <Browsable(True)>
        <DisplayName("Name")>
        <[ReadOnly](True)>
        <Description("Name")>
        <TypeConverter(GetType(ExpandableObjectConverter))>
        Public Property Name As String

        <Category("03. Folder Size")>
        <Browsable(True)>
        <DisplayName("Size")>
        <[ReadOnly](True)>
        <Description("Size")>
        <TypeConverter(GetType(ExpandableObjectConverter))>
        Public Property Size As String

        <Category("04. Folder Path")>
        <Browsable(True)>
        <DisplayName("Path")>
        <[ReadOnly](True)>
        <Description("Path")>
        <TypeConverter(GetType(ExpandableObjectConverter))>
        Public Property Path As String


        <Category("05. Privacy State")>
        <Browsable(True)>
        <DisplayName("Privacy")>
        <[ReadOnly](True)>
        <Description("Privacy")>
        <TypeConverter(GetType(ExpandableObjectConverter))>
        Public Property Privacy As String


        <Category("06. CreatedDate")>
        <Browsable(True)>
        <DisplayName("CreatedDate")>
        <[ReadOnly](True)>
        <Description("")>
        <TypeConverter(GetType(ExpandableObjectConverter))>
        Public Property CreatedDate As String

        ''' <summary>
        ''' The sub-folder and sub-file counts come from the node as they were last loaded.
        ''' </summary>
        <Category("07. SubFoldersCounter")>
        <Browsable(True)>
        <DisplayName("SubFoldersCounter")>
        <[ReadOnly](True)>
        <Description("SubFoldersCounter")>
        <TypeConverter(GetType(ExpandableObjectConverter))> Public Property SubFoldersCounter As String

        <Category("08. SubFilesCounter")>
        <Browsable(True)>
        <DisplayName("SubFilesCounter")>
        <[ReadOnly](True)>
        <Description("SubFilesCounter")>
        <TypeConverter(GetType(ExpandableObjectConverter))>
        Public Property SubFilesCounter As String

        <Category("09. MaxDepth")>
        <Browsable(True)>
        <DisplayName("MaxDepth")>
        <[ReadOnly](True)>
        <Description("MaxDepth")>
        <TypeConverter(GetType(ExpandableObjectConverter))>
        Public Property MaxDepth As String

        <Category("10. OwnerKey")>
        <Browsable(True)>
        <DisplayName("OwnerKey")>
        <[ReadOnly](True)>
        <Description("OwnerKey")>
        <TypeConverter(GetType(ExpandableObjectConverter))>
        Public Property OwnerKey As String
    End Class

End Class
