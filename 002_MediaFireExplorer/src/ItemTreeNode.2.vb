' Event handlers and loaders for a tree node that stands for either a MediaFire file (FMeta) or a
' folder (DMeta) in the explorer tree. Most context-menu handlers follow one pattern. They write a
' coloured progress message into StatusCell, await a call on the shared MainForm.mdfr client, then
' write a success message and remove this node, call RefreshParent, or leave the tree unchanged,
' and a caught exception becomes a red status message. File handlers read FMeta.FileID and folder
' handlers read DMeta.FolderID, so each assumes the node holds the matching metadata.
' GetFilesFolders and LoadMore share paging state in LoadMoreButton.Tag, which holds the number of
' the next file chunk to request.
Imports DevComponents.AdvTree
Imports MediafireSDK
Imports MediafireSDK.JSON
Imports ISisFunctions
Imports MediafireSDK.Utilitiez
Imports DeQma.FileFolderDialogs
Imports System.IO
Imports IDManLib
Imports ExportToCloud
Imports ExportToCloud.Enums

Partial Public Class ItemTreeNode
    Inherits Node

    ''' <summary>
    ''' Disabling the node while the listing is awaited stops further clicks from starting a second,
    ''' overlapping reload; it is re-enabled once GetFilesFolders returns.
    ''' </summary>
    Private Async Sub RefreshFolder_Click(sender As Object, e As EventArgs)
        Me.Enabled = False
        Await Me.GetFilesFolders()
        Me.Enabled = True
    End Sub

    ''' <summary>
    ''' Same guard as the refresh handler, here around LoadMore, so the chunk counter in
    ''' LoadMoreButton.Tag is not advanced by two requests at once.
    ''' </summary>
    Private Async Sub LoadMoreButton_Click(sender As Object, e As EventArgs)
        Me.Enabled = False
        Await Me.LoadMore()
        Me.Enabled = True
    End Sub

#Region " Context Menu "

    ''' <summary>
    ''' Requests an HLS video link for this file and shows its one-time download URL in an _AddUrls
    ''' dialog with the shorten option made visible.
    ''' </summary>
    Private Async Sub CopyEmbed_Click(sender As Object, e As EventArgs)
        Me.StatusCell.Text = "<font color=""MediumSeaGreen"">(Generating...)</font>"

        Try
            ' The _OneTimeUrl dialog is shown modally first, and the link request goes ahead
            ' whatever result it returns.
            Using OTU As New _OneTimeUrl
                If OTU.ShowDialog() = Windows.Forms.DialogResult.OK Then
                End If

                Using AU As New _AddUrls
                    AU.CB_Shorten.Visible = True

                    Dim links As JSON_GetFileLinks = Await MainForm.mdfr.Share.GetFileLinks(
                        MFID:=Me.FMeta.FileID,
                        LinkType:=LinkTypeEnum.HLS_Video
                    )

                    ' Only the first entry of the returned links is read, and its
                    ' one_time.download URL is appended as a single line.
                    AU.T_UrlsLines.AppendText(links.response.links(0).one_time.download & Environment.NewLine)

                    Me.StatusCell.Text = "<font color=""MediumSeaGreen"">(Link Generated Successfully)</font>"

                    If AU.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    End If
                End Using
            End Using

        Catch ex As MediafireException
            Me.StatusCell.Text = $"<font color=""Red"">({ex.Message})</font>"
        End Try
    End Sub

    ''' <summary>
    ''' Like CopyEmbed_Click, but requests the DirectAudioVideo link type, appends its
    ''' direct_download URL, and shows no _OneTimeUrl dialog first.
    ''' </summary>
    Private Async Sub CopyDirectEmbed_Click(sender As Object, e As EventArgs)
        Me.StatusCell.Text = "<font color=""MediumSeaGreen"">(Generating...)</font>"

        Try
            Using AU As New _AddUrls
                AU.CB_Shorten.Visible = True

                Dim links As JSON_GetFileLinks = Await MainForm.mdfr.Share.GetFileLinks(
                    MFID:=Me.FMeta.FileID,
                    LinkType:=LinkTypeEnum.DirectAudioVideo
                    )

                AU.T_UrlsLines.AppendText(links.response.links(0).direct_download & Environment.NewLine)

                Me.StatusCell.Text = "<font color=""MediumSeaGreen"">(Direct Link Generated Successfully)</font>"

                If AU.ShowDialog() = Windows.Forms.DialogResult.OK Then
                End If
            End Using

        Catch ex As MediafireException
            Me.StatusCell.Text = $"<font color=""Red"">({ex.Message})</font>"
        End Try
    End Sub

    ''' <summary>
    ''' Sets the file to private and calls RefreshParent only after the server call succeeds; a
    ''' MediafireException skips the refresh and leaves the node as it was.
    ''' </summary>
    Private Async Sub MakePrivate_Click(sender As Object, e As EventArgs)

        Me.StatusCell.Text = "<font color=""MediumSeaGreen"">(Changing...)</font>"

        Try
            Await MainForm.mdfr.Share.ChangeFilePrivacy(Me.FMeta.FileID, PrivacyEnum.Private)

            Me.StatusCell.Text = "<font color=""MediumSeaGreen"">(Changed Successfully)</font>"
            Me.RefreshParent()

        Catch ex As MediafireException
            Me.StatusCell.Text = $"<font color=""Red"">({ex.Message})</font>"
        End Try
    End Sub
    ''' <summary>
    ''' Mirror of MakePrivate_Click that passes PrivacyEnum.Public.
    ''' </summary>
    Private Async Sub MakePublic_Click(sender As Object, e As EventArgs)

        Me.StatusCell.Text = "<font color=""MediumSeaGreen"">(Changing...)</font>"

        Try
            Await MainForm.mdfr.Share.ChangeFilePrivacy(Me.FMeta.FileID, PrivacyEnum.Public)

            Me.StatusCell.Text = "<font color=""MediumSeaGreen"">(Changed Successfully)</font>"
            Me.RefreshParent()

        Catch ex As MediafireException
            Me.StatusCell.Text = $"<font color=""Red"">({ex.Message})</font>"
        End Try
    End Sub
    ''' <summary>
    ''' Moves the file into the folder picked in _Folders; if the picker is cancelled, neither the
    ''' status nor the server is touched.
    ''' </summary>
    Private Async Sub MoveTo_Click(sender As Object, e As EventArgs)
        Using F As New _Folders
            F.L_apptitle.Text = "MoveTo.."

            If F.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim TheFolderID = F.TheSelectedID

                Me.StatusCell.Text = "<font color=""MediumSeaGreen"">(Moving...)</font>"

                Try
                    ' The node is removed only when Move returns True; on False it stays in place,
                    ' still showing "Moving...".
                    If Await MainForm.mdfr.Data.File(Me.FMeta.FileID).Move(TheFolderID) Then Me.Remove()

                Catch ex As MediafireException
                    Me.StatusCell.Text = $"<font color=""Red"">({ex.Message})</font>"
                End Try
            End If
        End Using
    End Sub
    ''' <summary>
    ''' A copy leaves the original file where it is, so this node is kept and only its status
    ''' changes.
    ''' </summary>
    Private Async Sub CopyTo_Click(sender As Object, e As EventArgs)
        Using F As New _Folders
            F.L_apptitle.Text = "CopyTo.."

            If F.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim TheFolderID = F.TheSelectedID

                Me.StatusCell.Text = "<font color=""MediumSeaGreen"">(Coping...)</font>"

                Try
                    Await MainForm.mdfr.Data.File(Me.FMeta.FileID).Copy(TheFolderID)
                    Me.StatusCell.Text = "<font color=""MediumSeaGreen"">(Copied Successfully)</font>"

                Catch ex As MediafireException
                    Me.StatusCell.Text = $"<font color=""Red"">({ex.Message})</font>"
                End Try
            End If
        End Using
    End Sub
    ''' <summary>
    ''' Asks for confirmation first; any answer other than Yes returns before the status or the
    ''' server is touched.
    ''' </summary>
    Private Async Sub Trash_Click(sender As Object, e As EventArgs)
        If MessageBox.Show($"Are you sure about trashing [{Me.FMeta.name}] . ?", "Deleting", MessageBoxButtons.YesNo) <> Windows.Forms.DialogResult.Yes Then
            Exit Sub
        End If

        Me.StatusCell.Text = "<font color=""MediumSeaGreen"">(Deleting...)</font>"
        Try
            Await MainForm.mdfr.Data.File(Me.FMeta.FileID).Trash()
            Me.StatusCell.Text = "<font color=""MediumSeaGreen"">(Deleted Successfully)</font>"
            ' Removal happens only after Trash completes, so a MediafireException leaves the node
            ' in the tree with the red message.
            Me.Remove()

        Catch ex As MediafireException
            Me.StatusCell.Text = $"<font color=""Red"">({ex.Message})</font>"
        End Try
    End Sub
    ''' <summary>
    ''' The dialog shows the name split in two. For "clip.mp4", T_Ext gets ".mp4" and T_FileName
    ''' gets "clip".
    ''' </summary>
    Private Async Sub Rename_Click(sender As Object, e As EventArgs)
        Dim TheExt As String = Path.GetExtension(Me.FMeta.name)
        Dim RN As New _Rename
        With RN
            .T_Ext.Text = TheExt
            .T_Ext.EnabledCalc = True
            .T_FileName.Text = IO.Path.GetFileNameWithoutExtension(Me.FMeta.name)
        End With

        If RN.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.StatusCell.Text = "<font color=""MediumSeaGreen"">(Renaming...)</font>"

            Try
                ' Only the text of T_FileName is passed to Rename.
                Await MainForm.mdfr.Data.File(Me.FMeta.FileID).Rename(RN.T_FileName.Text)

                Me.StatusCell.Text = "<font color=""MediumSeaGreen"">(Renamed Successfully)</font>"
                Me.RefreshParent()
            Catch ex As MediafireException
                Me.StatusCell.Text = $"<font color=""Red"">({ex.Message})</font>"
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Fetches the DirectAudioVideo link and hands its direct_download URL to CIDMLinkTransmitter
    ''' with the file's name as the local file name. Every other field is Nothing and the size is 0,
    ''' and no status message is written on success.
    ''' </summary>
    Private Async Sub SentToIDMD_Click(sender As Object, e As EventArgs)
        Dim IDMDC As New CIDMLinkTransmitter

        Try
        Dim Res = Await MainForm.mdfr.Share.GetFileLinks(
            MFID:=Me.FMeta.FileID,
            LinkType:=LinkTypeEnum.DirectAudioVideo
        )

        IDMDC.SendLinkToIDM(
            sUrl:=Res.response.links(0).direct_download,
            sReferer:=Nothing,
            sCookies:=Nothing,
            sPostData:=Nothing,
            sUsername:=Nothing,
            sPassword:=Nothing,
            sLocalPath:=Nothing,
            sLocalFileName:=Me.FMeta.name,
            lFilesize:=0)

        Catch ex As MediafireException
            Me.StatusCell.Text = $"<font color=""Red"">({ex.Message})</font>"
        End Try

    End Sub

#Region " Clouds "

    ''' <summary>
    ''' Requests the file's direct link, then passes that URL to ExpClnt.Providers.DropboxUpload
    ''' with SentFileType.LinkFile and the file's name.
    ''' </summary>
    Private Async Sub SentDropBox_Click(sender As Object, e As EventArgs)
        Try
            Me.StatusCell.Text = "<font color=""MediumSeaGreen"">(Sending to your dropbox account...)</font>"

            Dim links As JSON_GetFileLinks = Await MainForm.mdfr.Share.GetFileLinks(
                MFID:=Me.FMeta.FileID,
                LinkType:=LinkTypeEnum.DirectAudioVideo
                )

            Dim res = Await Me.ExpClnt.Providers.DropboxUpload(
                links.response.links(0).direct_download, SentFileType.LinkFile,
                Me.FMeta.name, Nothing)

            ' The success message is written only when res.Success is True.
            If res.Success Then
                Me.StatusCell.Text = "<font color=""MediumSeaGreen"">(File Sent to Dropbox.com)</font>"
            End If

        Catch ex As ExportToCloudException
            Me.StatusCell.Text = $"<font color=""Red"">({ex.Message})</font>"
        End Try
    End Sub
    ''' <summary>
    ''' Same flow as SentDropBox_Click, sent through pCloudUpload.
    ''' </summary>
    Private Async Sub SentPCloud_Click(sender As Object, e As EventArgs)
        Try
            Me.StatusCell.Text = "<font color=""MediumSeaGreen"">(Sending to your pcloud account...)</font>"

            Dim links As JSON_GetFileLinks = Await MainForm.mdfr.Share.GetFileLinks(
                MFID:=Me.FMeta.FileID,
                LinkType:=LinkTypeEnum.DirectAudioVideo
                )

            Dim res = Await Me.ExpClnt.Providers.pCloudUpload(
                links.response.links(0).direct_download, SentFileType.LinkFile,
                Me.FMeta.name, Nothing)

            If res.Success Then
                Me.StatusCell.Text = "<font color=""MediumSeaGreen"">(File Sent to pcloud.com)</font>"
            End If

        Catch ex As ExportToCloudException
            Me.StatusCell.Text = $"<font color=""Red"">({ex.Message})</font>"
        End Try
    End Sub
    ''' <summary>
    ''' Same flow as SentDropBox_Click, sent through MirroredUpload.
    ''' </summary>
    Private Async Sub SentMirrored_Click(sender As Object, e As EventArgs)
        Try
            Me.StatusCell.Text = "<font color=""MediumSeaGreen"">(Sending to your mirrored.to account...)</font>"

            Dim links As JSON_GetFileLinks = Await MainForm.mdfr.Share.GetFileLinks(
                MFID:=Me.FMeta.FileID,
                LinkType:=LinkTypeEnum.DirectAudioVideo
                )

            Dim res = Await Me.ExpClnt.Providers.MirroredUpload(
                links.response.links(0).direct_download, SentFileType.LinkFile,
                Me.FMeta.name, Nothing)

            If res.Success Then
                Me.StatusCell.Text = "<font color=""MediumSeaGreen"">(File Sent to mirrored.to)</font>"
            End If

        Catch ex As ExportToCloudException
            Me.StatusCell.Text = $"<font color=""Red"">({ex.Message})</font>"
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Lets the user pick an image in _Files and sets it as this file's artwork.
    ''' </summary>
    Private Async Sub SetAsArtwork_Click(sender As Object, e As EventArgs)
        Me.StatusCell.Text = "<font color=""MediumSeaGreen"">(Posting...)</font>"

        Try
            Using F As New _Files
                ' The type selector is hidden, ToGet is fixed to Images, and B_Start is clicked
                ' before ShowDialog, so the image listing is started before the dialog appears.
                F.TSCBox_Types.Visible = False

                F.ToGet = FilesFilterEnum.Images
                F.B_Start.PerformClick()

                If F.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' TheSelectedID from the picker is the image ID passed to
                    ' SetArtworkForVideoAudio for this file.
                    Dim res As Boolean = Await MainForm.mdfr.Data.File(Me.FMeta.FileID).SetArtworkForVideoAudio(F.TheSelectedID)
                    Me.StatusCell.Text = "<font color=""MediumSeaGreen"">(Artwork sets successfully)</font>"
                End If
            End Using

        Catch ex As MediafireException
            Me.StatusCell.Text = $"<font color=""Red"">({ex.Message})</font>"
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Folder counterpart of MakePrivate_Click: it is keyed on DMeta.FolderID and calls
    ''' ChangeFolderPrivacy.
    ''' </summary>
    Private Async Sub FolderMakePrivate_Click(sender As Object, e As EventArgs)

        Me.StatusCell.Text = "<font color=""MediumSeaGreen"">(Changing...)</font>"

        Try
            Await MainForm.mdfr.Share.ChangeFolderPrivacy(Me.DMeta.FolderID, PrivacyEnum.Private)

            Me.StatusCell.Text = "<font color=""MediumSeaGreen"">(Changed Successfully)</font>"
            Me.RefreshParent()

        Catch ex As MediafireException
            Me.StatusCell.Text = $"<font color=""Red"">({ex.Message})</font>"
        End Try
    End Sub
    ''' <summary>
    ''' Mirror of FolderMakePrivate_Click that passes PrivacyEnum.Public.
    ''' </summary>
    Private Async Sub FolderMakePublic_Click(sender As Object, e As EventArgs)

        Me.StatusCell.Text = "<font color=""MediumSeaGreen"">(Changing...)</font>"

        Try
            Await MainForm.mdfr.Share.ChangeFolderPrivacy(Me.DMeta.FolderID, PrivacyEnum.Public)

            Me.StatusCell.Text = "<font color=""MediumSeaGreen"">(Changed Successfully)</font>"
            Me.RefreshParent()

        Catch ex As MediafireException
            Me.StatusCell.Text = $"<font color=""Red"">({ex.Message})</font>"
        End Try
    End Sub
    ''' <summary>
    ''' Unlike the file move, the result of Move is not tested here; the node is removed whenever
    ''' the await finishes without a MediafireException.
    ''' </summary>
    Private Async Sub FolderMoveTo_Click(sender As Object, e As EventArgs)
        Using F As New _Folders
            F.L_apptitle.Text = "MoveTo.."

            If F.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim TheFolderID = F.TheSelectedID

                Me.StatusCell.Text = "<font color=""MediumSeaGreen"">(Moving...)</font>"

                Try
                    Await MainForm.mdfr.Data.Folder(Me.DMeta.FolderID).Move(TheFolderID)
                    Me.Remove()

                Catch ex As MediafireException
                    Me.StatusCell.Text = $"<font color=""Red"">({ex.Message})</font>"
                End Try
            End If
        End Using
    End Sub
    ''' <summary>
    ''' A folder copy keeps this node, and only the status changes.
    ''' </summary>
    Private Async Sub FolderCopyTo_Click(sender As Object, e As EventArgs)
        Using F As New _Folders
            F.L_apptitle.Text = "CopyTo.."

            If F.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim TheFolderID = F.TheSelectedID

                Me.StatusCell.Text = "<font color=""MediumSeaGreen"">(Coping...)</font>"

                Try
                    Await MainForm.mdfr.Data.Folder(Me.DMeta.FolderID).Copy(TheFolderID)
                    Me.StatusCell.Text = "<font color=""MediumSeaGreen"">(Copied Successfully)</font>"

                Catch ex As MediafireException
                    Me.StatusCell.Text = $"<font color=""Red"">({ex.Message})</font>"
                End Try
            End If
        End Using
    End Sub
    ''' <summary>
    ''' Same confirm-then-trash order as Trash_Click, using the folder's name and ID.
    ''' </summary>
    Private Async Sub FolderTrash_Click(sender As Object, e As EventArgs)
        If MessageBox.Show($"Are you sure about trashing [{Me.DMeta.name}] . ?", "Deleting", MessageBoxButtons.YesNo) <> Windows.Forms.DialogResult.Yes Then
            Exit Sub
        End If

        Me.StatusCell.Text = "<font color=""MediumSeaGreen"">(Deleting...)</font>"
        Try
            Await MainForm.mdfr.Data.Folder(Me.DMeta.FolderID).Trash()
            Me.StatusCell.Text = "<font color=""MediumSeaGreen"">(Deleted Successfully)</font>"
            Me.Remove()

        Catch ex As MediafireException
            Me.StatusCell.Text = $"<font color=""Red"">({ex.Message})</font>"
        End Try
    End Sub
    ''' <summary>
    ''' For folders the whole name goes into T_FileName, and T_Ext is shown with EnabledCalc False.
    ''' A folder named "my.archive" still shows ".archive" in T_Ext while T_FileName holds
    ''' "my.archive".
    ''' </summary>
    Private Async Sub FolderRename_Click(sender As Object, e As EventArgs)
        Dim TheExt As String = Path.GetExtension(Me.DMeta.name)
        Dim RN As New _Rename
        With RN
            .T_Ext.Text = TheExt
            .T_Ext.EnabledCalc = False
            .T_FileName.Text = Me.DMeta.name
        End With

        If RN.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.StatusCell.Text = "<font color=""MediumSeaGreen"">(Renaming...)</font>"

            Try
                Await MainForm.mdfr.Data.Folder(Me.DMeta.FolderID).Rename(RN.T_FileName.Text)

                Me.StatusCell.Text = "<font color=""MediumSeaGreen"">(Renamed Successfully)</font>"
                Me.RefreshParent()
            Catch ex As MediafireException
                Me.StatusCell.Text = $"<font color=""Red"">({ex.Message})</font>"
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Creates a child folder under this folder, with the name box pre-filled from
    ''' RandomString10Chart(6) before the dialog opens.
    ''' </summary>
    Private Async Sub CreateFolderHere_Click(sender As Object, e As EventArgs)

        Dim F As New _CreateNewFolder
        F.T_NewFolderName.Text = GenerateRandomString.RandomString10Chart(6)

        If F.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.StatusCell.Text = "<font color=""MediumSeaGreen"">(Creating...)</font>"

            Try
                Dim FFG As JSON_CreateNewFolder = Await MainForm.mdfr.Data.Folder(Me.DMeta.FolderID).Create(F.T_NewFolderName.Text, True)

                Me.StatusCell.Text = "<font color=""MediumSeaGreen"">(Created Successfully)</font>"
                Me.RefreshParent()

            Catch ex As MediafireException
                Me.StatusCell.Text = $"<font color=""Red"">({ex.Message})</font>"
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Mirrors a local directory into a new folder here. The remote folder takes the last segment
    ''' of the chosen path (C:\Work\Photos gives "Photos"), and POST_UploadFolder then uploads the
    ''' local contents into it.
    ''' </summary>
    Private Async Sub UploadFolder_Click(sender As Object, e As EventArgs)

        Try
            Dim F As New VistaFolderBrowserDialog With {
                .ShowNewFolderButton = True,
                .UseDescriptionForTitle = True,
                .Description = "Select folder to upload"
            }

            If F.ShowDialog() = Windows.Forms.DialogResult.OK AndAlso
            F.SelectedPath IsNot String.Empty Then

                Dim CreatedFolderName As String = (New System.IO.DirectoryInfo(F.SelectedPath)).Name

                Dim FFG As JSON_CreateNewFolder = Await MainForm.mdfr.Data.Folder(Me.DMeta.FolderID).Create(CreatedFolderName, True)

                ' The upload target is the FolderID from the create response, not this node's own
                ' folder.
                Await Me.POST_UploadFolder(F.SelectedPath, FFG.response.FolderID)
                Me.StatusCell.Text = "<font color=""MediumSeaGreen"">(Uploaded Successfully, Refreshing...)</font>"

                ' Waits five seconds after the upload returns before calling InvokeDoubleClick on
                ' this node.
                Await Task.Delay(TimeSpan.FromSeconds(5))
                Me.InvokeDoubleClick()
            End If

        Catch ex As MediafireException
            Me.StatusCell.Text = $"<font color=""Red"">({ex.Message})</font>"
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds this node's children from the first chunk. Existing children are cleared and Tag is
    ''' reset to 1, folders are listed with a limit of 1000, and then, unless NoFiles is set, files
    ''' are listed up to ReadOnlySettings.opt.LimitResults.
    ''' </summary>
    Public Async Function GetFilesFolders() As Task
        Try
            Me.Nodes.Clear()
            Me.LoadMoreButton.Tag = 1

            Dim FoldersResult As JSON_ListFolder = Await MainForm.mdfr.Data.Folder(Me.DMeta.FolderID).ListFolders(Nothing, FoldersOrderByEnum.Name, SortEnum.Asc, 1000, CInt(Me.LoadMoreButton.Tag))

            For Each FolderItem As FoldersList In FoldersResult.response.folder_content.FoldersList
                ' Child folder nodes inherit NoFiles, so a folders-only tree stays folders-only as
                ' it is expanded.
                Me.Nodes.Add(New ItemTreeNode(FolderItem, Me.NoFiles))
            Next

            ' When NoFiles is True the files request is skipped, and LoadMoreButton keeps whatever
            ' enabled state it had before.
            If Not Me.NoFiles Then
                Dim FilesResult As JSON_ListFolder = Await MainForm.mdfr.Data.Folder(Me.DMeta.FolderID).ListFiles(FilesFilterEnum.All, FilesOrderByEnum.Name, SortEnum.Asc, ReadOnlySettings.opt.LimitResults, CInt(Me.LoadMoreButton.Tag))

                For Each FileItem As FilesList In FilesResult.response.folder_content.FilesList
                    Me.Nodes.Add(New ItemTreeNode(FileItem))
                Next

                ' Paging rule: after chunk 1 with HasMore True, Tag becomes 2 and the button is
                ' enabled. When a chunk reports no more, the button is disabled and Tag goes back
                ' to 1.
                If FilesResult.response.folder_content.HasMore Then
                    Me.LoadMoreButton.Enabled = True
                    Me.LoadMoreButton.Tag += 1
                Else
                    Me.LoadMoreButton.Enabled = False
                    Me.LoadMoreButton.Tag = 1
                End If
            End If

        Catch ex As MediafireException
            MsgBox(ex.Message)
        End Try

        ' Expand runs after the Try block, so the node is expanded even when listing failed and a
        ' message box was shown.
        Me.Expand()
    End Function

    ''' <summary>
    ''' Appends the file chunk numbered by LoadMoreButton.Tag to the existing children without
    ''' clearing them, and does not request folders again. It relies on GetFilesFolders having set
    ''' Tag first.
    ''' </summary>
    Public Async Function LoadMore() As Task
        Try
            Dim FilesResult As JSON_ListFolder = Await MainForm.mdfr.Data.Folder(Me.DMeta.FolderID).ListFiles(FilesFilterEnum.All, FilesOrderByEnum.Name, SortEnum.Asc, ReadOnlySettings.opt.LimitResults, CInt(Me.LoadMoreButton.Tag))

            For Each FileItem As FilesList In FilesResult.response.folder_content.FilesList
                Me.Nodes.Add(New ItemTreeNode(FileItem))
            Next

            ' Same paging rule as GetFilesFolders: with Tag at 2 and HasMore True, the next call
            ' asks for chunk 3.
            If FilesResult.response.folder_content.HasMore Then
                Me.LoadMoreButton.Enabled = True
                Me.LoadMoreButton.Tag += 1
            Else
                Me.LoadMoreButton.Enabled = False
                Me.LoadMoreButton.Tag = 1
            End If

        Catch ex As MediafireException
            MsgBox(ex.Message)
        End Try
    End Function
End Class
