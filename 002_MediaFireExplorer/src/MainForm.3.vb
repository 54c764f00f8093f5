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


    Private Async Sub MB_Rename_Click(sender As Object, e As EventArgs) Handles MB_Rename.Click
#Disable Warning BC42016
        Dim _Node As CustomsItemNode = TreeListView1.SelectedItems(0)
#Enable Warning BC42016
        Dim Old_name = _Node.Text

        Dim New_Name = InputBoxEx.Show(Me, TreeListView1.SelectedItems(0).Text,
                                       "Rename to", "Rename", SystemIcons.Shield, False)

        ' Nothing means the input box was cancelled. An unchanged name needs no request.
        If New_Name Is Nothing OrElse ((New_Name) = (Old_name)) Then Return

        Dim mdf = _Node.ApplyActionRename

        ' OrElse short-circuits here. The awaited duplicate check runs only after the
        ' 255-character limit and the special-character check pass. A True from any check ends the
        ' rename without sending a request.
        If New_Name.Length > 255 OrElse mdf.SpecialCharacterCheck(New_Name, _Node._FileOrFolder) _
         OrElse Await mdf.DuplicationChecker(New_Name, _Node) OrElse mdf.ExtensionCheck(New_Name, _Node) Then Return

        Dim b = Await mdf.Rename(New_Name, _Node)
        If b Then
            If Not File.Exists(_Node.ThumbName) Then
                Dim res = Await mdf.GetThumbnail(_Node.ThumbName, _Node, True)
            End If

            If _Node.ThumbName IsNot Nothing AndAlso File.Exists(_Node.ThumbName) Then
                ' String.Replace swaps every occurrence of the old name anywhere in the path,
                ' including in folder parts.
                Dim New_ThumbName = _Node.ThumbName.Replace(Old_name, New_Name)
                IO.File.Move(_Node.ThumbName, New_ThumbName)
            End If

            ' The node's thumbnail path is reset to <_ID>.jpg under _ThumbsPath, which does not
            ' depend on the name or on where the file was moved above.
            _Node.ThumbName = IO.Path.Combine(_ThumbsPath, _Node._ID & ".jpg")
        End If
    End Sub




    Private Async Sub MB_Download_Click(sender As Object, e As EventArgs) Handles MB_Download.Click
        If TreeListView1.SelectedItems.Count = 0 Then Return

        Dim _Node As CustomsItemNode
        If Me.WindowState = FormWindowState.Minimized Then Me.WindowState = FormWindowState.Normal
        Me.Activate()
        ' The main form stays hidden during the dialog and the awaited download, and is restored
        ' and activated afterwards.
        Me.Hide()
        Using dd As New _Download
            If dd.ShowDialog(Me) = DialogResult.OK Then
                _Node = TreeListView1.SelectedItems(0)
                Dim mdf = _Node.ApplyActionDownload

                Dim result = Await mdf.download(_Node, dd._SelectedSavePath)
                ' Item2 is the saved local path. Nothing more happens unless that file exists.
                If File.Exists(result.Item2) Then
                    Dim CopyBool As CopyBoolParams = result.Item3
                    If CopyBool.Extract Then

                        MainStatus = MainStatusTXT & " - Extracting : " & Path.GetFileNameWithoutExtension(result.Item2)
                        ' The downloaded archive is deleted only when both Extract and
                        ' DeleteAsExtract are set.
                        If CopyBool.DeleteAsExtract Then IO.File.Delete(result.Item2)
                    End If
                End If

            End If
        End Using
        Me.Show()
        If Me.WindowState = FormWindowState.Minimized Then Me.WindowState = FormWindowState.Normal
        Me.Activate()
    End Sub


    Private Async Sub MB_UploadFile_Click(sender As Object, e As EventArgs) Handles MB_UploadFile.Click
        If TreeListView1.SelectedItems.Count = 0 Then Return
        Dim selectednode As CustomsItemNode = TreeListView1.SelectedItems(0)
        ' This returns when the node's Text is Nothing; the double negative reads as "Text Is
        ' Nothing".
        If Not selectednode.Text IsNot Nothing Then Return


        Try
            Dim uploadFolderAdapter As UploadParams

            Using _Fileopen = New VistaOpenFileDialog()


                With _Fileopen
                    .Multiselect = True
                    ' A Return inside Using still disposes the dialog.
                    If .ShowDialog() <> DialogResult.OK Then Return
                    Dim _CopyBool As CopyBoolParams
#Disable Warning BC42016
                    Dim [each] = .FileNames
#Enable Warning BC42016
                    Dim UploadedNodes As List(Of MediaFire_File) = Nothing
                    Dim AlreadyExistedInUploadFile As New List(Of String)
                    Dim FailedFiles As New List(Of String)

                    Using dq = New _ExtractAndUpload()

                        If dq.ShowDialog() <> DialogResult.OK Then Return

                        _CopyBool = dq._Copy_Bool

                        uploadFolderAdapter = New UploadParams([each], _CopyBool)

                        Dim task1 = Await selectednode.ApplyActionUpload.UploadSingleOrMultiFiles_Advance(uploadFolderAdapter)

                        UploadedNodes = task1.Item1
                        AlreadyExistedInUploadFile = task1.Item2
                        FailedFiles = task1.Item3

                    End Using


                End With
            End Using

            If uploadFolderAdapter.Files_Location Is Nothing OrElse uploadFolderAdapter.Files_Location.Length = 0 Then Return
            ' Local deletion is considered only when the options dialog set DeleteAfterUploading.
            If uploadFolderAdapter._CopyBool Is Nothing OrElse Not uploadFolderAdapter._CopyBool.DeleteAfterUploading Then Return

            ' Local source files are deleted all or nothing: only when every path in
            ' Files_Location ends with "Uploaded" is the whole array deleted, so one path without
            ' that suffix keeps every file in place.
            Dim Existsfiles As String() =
                 uploadFolderAdapter.Files_Location.Where(Function(vas) vas.EndsWith("Uploaded")).ToArray
            If (uploadFolderAdapter.Files_Location.Count = Existsfiles.Count) Then FuncCore.Delete(Existsfiles)

        Catch
        End Try
    End Sub

    Private Async Sub MB_UploadFolder_Click(sender As Object, e As EventArgs) Handles MB_UploadFolder.Click

        Dim selectednode As CustomsItemNode = TreeListView1.SelectedItems(0)
        If Not selectednode.Text IsNot Nothing Then Return


#Disable Warning BC42016
        Using dq = New FolderBrowserDialog()

            dq.ShowNewFolderButton = True
            If dq.ShowDialog(New WindowWrapper(Me.Handle)) <> DialogResult.OK Then Return

            Await POST_UploadFolder(dq.SelectedPath, (selectednode)._ID)
        End Using
    End Sub

#Enable Warning BC42016

    Friend Async Function POST_UploadFolder(FolderLocalPath As String, UploadToFolderID As String) As Task

        ' The target is looked up by ID, so a node no longer in the tree ends the call quietly.
        Dim selectednode = TreeListView1.NodeByID(UploadToFolderID)

        If selectednode Is Nothing Then Return

#Disable Warning BC42016

        Dim root As New DirectoryInfo(FolderLocalPath)

        If root Is Nothing OrElse Not root.Exists Then Return
#Enable Warning BC42016

        ' This counts files in all subfolders. An empty tree returns without contacting the
        ' service.
        Dim _FilesInFolder() = IO.Directory.GetFiles(root.FullName, "*", SearchOption.AllDirectories)

        If _FilesInFolder.Length = 0 Then Return


        ' FilesCheck is turned off for folder uploads.
        Dim _CopyBool As New CopyBoolParams With {.FilesCheck = False}
        Dim uploadFolderAdapter = New UploadParams(root.FullName, _CopyBool)

        Dim AlreadyExists As New List(Of MediaFire_File)
        Dim AddedSuccessfully As New List(Of MediaFire_File)
        Dim FailedFiles As New List(Of String)

#Disable Warning BC42016
        Dim objParent3 = selectednode.ApplyActionUpload

#Enable Warning BC42016

        Dim customTask = objParent3.UploadFolder_Advance(uploadFolderAdapter)


        Await customTask

        ' The task has already completed here, so Result does not block.
        Dim res = customTask.Result


        If res.Item1.Count > 0 Then
            ' Only the parent folder of the last item in the result is refreshed. Other folders
            ' reached by a nested upload keep their current listing until they are refreshed.
            Dim lastItemModify = res.Item1(res.Item1.Count - 1)
            Dim _LastParent As CustomsItemNode = objParent3.GetFolderContent_byPath(lastItemModify.Parent)

            'refresh the parent folder of uploaded file
            RefreshAfterTaskFire(_LastParent)
        End If
    End Function

    Private Async Sub MB_UploadCompressedFile_Click(sender As Object, e As EventArgs) Handles MB_UploadCompressedFile.Click
        If TreeListView1.SelectedItems.Count = 0 Then Return
        Dim selectednode As CustomsItemNode = TreeListView1.SelectedItems(0)
        If Not selectednode.Text IsNot Nothing Then Return


        Try
            Dim uploadFolderAdapter As UploadParams

            Using _Fileopen = New VistaOpenFileDialog()


                With _Fileopen
                    .Multiselect = True
                    If .ShowDialog() <> DialogResult.OK Then Return
                    Dim _CopyBool As CopyBoolParams
#Disable Warning BC42016
                    Dim [each] = .FileNames
#Enable Warning BC42016
                    Dim UploadedNodes As List(Of MediaFire_File) = Nothing
                    Dim AlreadyExistedInUploadFile As New List(Of String)
                    Dim FailedFiles As New List(Of String)

                    Using dq = New _ExtractAndUpload()

                        If dq.ShowDialog() <> DialogResult.OK Then Return

                        _CopyBool = dq._Copy_Bool

                        uploadFolderAdapter = New UploadParams([each], _CopyBool)

                        Dim task1 = Await selectednode.ApplyActionUpload.UploadSingleOrMultiFiles_Advance(uploadFolderAdapter)

                        UploadedNodes = task1.Item1
                        AlreadyExistedInUploadFile = task1.Item2
                        FailedFiles = task1.Item3

                    End Using


                End With
            End Using

            If uploadFolderAdapter.Files_Location Is Nothing OrElse uploadFolderAdapter.Files_Location.Length = 0 Then Return
            If uploadFolderAdapter._CopyBool Is Nothing OrElse Not uploadFolderAdapter._CopyBool.DeleteAfterUploading Then Return

            Dim Existsfiles As String() =
                 uploadFolderAdapter.Files_Location.Where(Function(vas) vas.EndsWith("Uploaded")).ToArray
            If (uploadFolderAdapter.Files_Location.Count = Existsfiles.Count) Then FuncCore.Delete(Existsfiles)

        Catch
        End Try

    End Sub

    Private Async Sub MB_UploadUrl_Click(sender As Object, e As EventArgs) Handles MB_UploadUrl.Click
        If TreeListView1.SelectedItems.Count = 0 Then Return

        Dim selectednode As CustomsItemNode = TreeListView1.SelectedItems(0)
        If Not selectednode.Text IsNot Nothing Then Return

        Using M As New _UploadUrl
            If M.ShowDialog() = DialogResult.OK Then


            End If
        End Using
    End Sub



    Private Sub TreeListViewOnDragOver(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles TreeListView1.DragOver

        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            ' Only shell file drops get an effect. Without one the list does not raise DragDrop.
            e.Effect = DragDropEffects.Move
        End If

    End Sub

    Private Async Sub TreeListViewOnDragDrop(sender As Object, e As DragEventArgs) Handles TreeListView1.DragDrop


        ' Drops show no options dialog, so a default CopyBoolParams decides the deletion check
        ' below.
        Dim _CopyBool As New CopyBoolParams
        ' The drop target is the currently selected node, not the node under the cursor.
        Dim selectednode As CustomsItemNode = TreeListView1.SelectedItems(0)
        If Not selectednode.Text IsNot Nothing Then Return


        Dim uploadFolderAdapter As UploadParams

        Dim [each] = (CType(e.Data.GetData(DataFormats.FileDrop), String()))
        Dim UploadedNodes As List(Of MediaFire_File)
        Dim AlreadyExistedInUploadFile As New List(Of String)
        Dim FailedFiles As New List(Of String)

        ProgressIndicator1.Start()

        uploadFolderAdapter = New UploadParams([each], _CopyBool)

#Disable Warning BC42016
        Dim task1 = Await selectednode.ApplyActionUpload.UploadSingleOrMultiFiles_Advance(uploadFolderAdapter)
#Enable Warning BC42016
        UploadedNodes = task1.Item1
        AlreadyExistedInUploadFile = task1.Item2
        FailedFiles = task1.Item3

        ProgressIndicator1.Stop()
        If uploadFolderAdapter.Files_Location Is Nothing OrElse uploadFolderAdapter.Files_Location.Length = 0 Then Return
        If uploadFolderAdapter._CopyBool Is Nothing OrElse Not uploadFolderAdapter._CopyBool.DeleteAfterUploading Then Return

        Dim Existsfiles As String() =
              uploadFolderAdapter.Files_Location.Where(Function(vas) vas.EndsWith("Uploaded")).ToArray

        If (uploadFolderAdapter.Files_Location.Count = Existsfiles.Count) Then FuncCore.Delete(Existsfiles)

    End Sub


    Private Async Sub MB_Update_Click(sender As Object, e As EventArgs) Handles MB_Update.Click
        Dim _Node As CustomsItemNode = TreeListView1.SelectedItems(0)

        ' For folders this button deletes after a confirmation. Files go through Update_File
        ' instead.
        If _Node._FileOrFolder = CustomsItemNode.TyPeEnum.Directory Then

            Dim _Result = MessageBox.Show(Me, "Are you sure you want Delete '" &
                                          _Node.Text & "' Folder", "Warning Message", MessageBoxButtons.YesNo)

            If _Result = DialogResult.No Then Return

            Dim mediafireCore = _Node.ApplyActionDelete
            ' The parent is taken before the delete, so the refresh does not depend on the removed
            ' node.
            Dim ParentNode = _Node.getParentFolder
            Dim a = Await mediafireCore.Delete_Folder(_Node)

            RefreshAfterTaskFire(ParentNode)

        Else

            ' A file whose recorded local fileName no longer exists is skipped. A node with no
            ' fileName still goes through.
            If _Node.fileName IsNot Nothing AndAlso Not File.Exists(_Node.fileName) Then Return
            Dim mediafireCore = _Node.ApplyActionDelete
            Dim ParentNode = _Node.getParentFolder
            Dim a = Await mediafireCore.Update_File(_Node)

            RefreshAfterTaskFire(ParentNode)

        End If

    End Sub

    Private Sub MB_CheckChildNodes_Click(sender As Object, e As EventArgs) Handles MB_CheckChildNodes.Click

        Dim _Node As CustomsItemNode = TreeListView1.SelectedItems(0)

        If Not _Node._CheckedChildNodes Then

            _Node.CheckChildrenNodes = True
            _Node._CheckedChildNodes = True


        Else


            _Node.CheckChildrenNodes = False
            _Node._CheckedChildNodes = False

        End If

    End Sub

    Private Sub MB_Refresh_Click(sender As Object, e As EventArgs) Handles MB_Refresh.Click
        Dim _Node As CustomsItemNode = TreeListView1.SelectedItems(0)
        ' Only folders and the root are refreshed; files are ignored.
        If (_Node._FileOrFolder = CustomsItemNode.TyPeEnum.Directory OrElse
              _Node._FileOrFolder = CustomsItemNode.TyPeEnum.Root) Then

            RefreshAfterTaskFire(_Node, False)
        End If

    End Sub

    Private Async Sub MB_OneTimeDownloadLink_Click(sender As Object, e As EventArgs) Handles MB_OneTimeDownloadLink.Click
        Dim _Node As CustomsItemNode = TreeListView1.SelectedItems(0)
        Dim fdst = _Node.ApplyActionLinks
        If _Node._FileOrFolder = CustomsItemNode.TyPeEnum.File Then

            Dim sharedLink = Await fdst.Links_OneTimeLink(_Node)

            If sharedLink.Item1 = MediafireClientMessagez.Failure_Empty_content Then Return
            ' Each returned link goes on its own line of the clipboard text.
            Dim Clipboardtext As String = String.Join(Environment.NewLine, sharedLink.Item3)


            L_status.Text = sharedLink.Item2

            FuncCore.Logging(LoggingTable.LoggingEnum.Share, L_status.Text)

            Clipboard.SetText(Clipboardtext)

        End If


    End Sub


    Private Async Sub MB_DirectLink_Click(sender As Object, e As EventArgs) Handles MB_DirectLink.Click
        Dim _Node As CustomsItemNode = TreeListView1.SelectedItems(0)
        Dim fdst = _Node.ApplyActionLinks
        If _Node._FileOrFolder = CustomsItemNode.TyPeEnum.File Then

            Dim sharedLink = Await fdst.Links_DirectDownload(_Node)
            If sharedLink.Item1 = MediafireClientMessagez.Failure_Empty_content Then Return
            Dim Clipboardtext As String = String.Join(Environment.NewLine, sharedLink.Item3)


            L_status.Text = sharedLink.Item2

            FuncCore.Logging(LoggingTable.LoggingEnum.Share, L_status.Text)

            Clipboard.SetText(Clipboardtext)

        End If
    End Sub


    Private Async Sub DirectLinkOfAllCheckedItemsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DirectLinkOfAllCheckedItemsToolStripMenuItem.Click


        Dim mydata = TreeListView1.CheckedItems
        If mydata.Count = 0 Then Return

        ProgressIndicator1.Start()

        Dim _ItemNode As CustomsItemNode
        Dim _List As New List(Of CustomsItemNode)

        For Each nod In mydata
            _ItemNode = CType(nod, CustomsItemNode)

            ' Checked folders are dropped and only files get links. Here the links go to the
            ' status line and the log, not the clipboard.
            If _ItemNode._FileOrFolder = CustomsItemNode.TyPeEnum.File Then _List.Add(_ItemNode)

        Next


        Dim fdst = TreeListView1.RootNode.ApplyActionLinks


        Dim sharedLink = Await fdst.Links_DirectDownload(_List)


        If sharedLink.Item1 = MediafireClientMessagez.Failure_Empty_content Then Return
        Dim Clipboardtext As String = String.Join(Environment.NewLine, sharedLink.Item3)


        L_status.Text = sharedLink.Item2

        FuncCore.Logging(LoggingTable.LoggingEnum.Share, L_status.Text)


        ProgressIndicator1.Stop()
    End Sub

    Private Async Sub MB_SetPublic_Click(sender As Object, e As EventArgs) Handles MB_SetPublic.Click
        Dim _node As CustomsItemNode = TreeListView1.SelectedItems(0)
        Dim mdf = _node.ApplyActionPrivacy
        ' CBool maps a zero enum value to False and any other value to True. This call passes the
        ' negation of that for Public.
        Dim result = Await mdf.Set_Privacy_Node(_node, Not CBool(PrivacyEnum.Public))

        If result Then _node.FileViewChanged()

    End Sub

    Private Async Sub PublicAllCheckedItemsToolStripMenuItem_Click(sender As Object, e As EventArgs) _
        Handles PublicAllCheckedItemsToolStripMenuItem.Click

        Dim mydata = TreeListView1.CheckedItems
        If mydata.Count = 0 Then Return

        ProgressIndicator1.Start()

        Dim _ItemNode As CustomsItemNode
        Dim _List As New List(Of CustomsItemNode)

        For Each nod In mydata
            _ItemNode = CType(nod, CustomsItemNode)

            If _ItemNode._FileOrFolder = CustomsItemNode.TyPeEnum.File Then _List.Add(_ItemNode)

        Next

        Dim FilesObtainedFromFolders As CustomNodeCollection =
            TreeListView1.RootNode.GetFilesBySearch(_List)

        ' AddRange does not remove duplicates, so an item found both in the checked list and by
        ' GetFilesBySearch appears twice.
        _List.AddRange(FilesObtainedFromFolders)


        ' Only items whose CheckFileViewState is neither -1 nor 1 are kept. The state is computed
        ' twice for each item.
        Dim _FileList = _List _
            .Where(Function(vas) Not vas.Commons().CheckFileViewState(Not CBool(PrivacyEnum.Public)) = -1 AndAlso
                                Not vas.Commons().CheckFileViewState(Not CBool(PrivacyEnum.Public)) = 1) _
            .ToList

        If _FileList Is Nothing OrElse _FileList.Count = 0 Then Return

#Disable Warning BC42016
        Dim vcx = _FileList(0).ApplyActionPrivacy
#Enable Warning BC42016


        ' One action object, taken from the first file, applies the change to the whole list.
        Dim iResult = Await vcx.Set_Privacy_Node(_FileList, CBool(PrivacyEnum.Public))
        TreeListView1.UpdateItems()


        L_status.Text = iResult.StatusMessage

        ProgressIndicator1.Stop()
    End Sub

    Private Async Sub MB_SetPrivate_Click(sender As Object, e As EventArgs) Handles MB_SetPrivate.Click

        If TreeListView1.SelectedItems.Count = 0 Then Return

        Dim _node As CustomsItemNode = TreeListView1.SelectedItems(0)
        Dim mdf = _node.ApplyActionPrivacy
        Dim result = Await mdf.Set_Privacy_Node(_node, Not CBool(PrivacyEnum.Private))

        If result Then _node.FileViewChanged()

    End Sub

    Private Async Sub PrivateAllCheckedItemsToolStripMenuItem_Click(sender As Object, e As EventArgs) _
       Handles PrivateAllCheckedItemsToolStripMenuItem.Click

        Dim mydata = TreeListView1.CheckedItems
        If mydata.Count = 0 Then Return

        ProgressIndicator1.Start()

        Dim _ItemNode As CustomsItemNode
        Dim _List As New List(Of CustomsItemNode)

        For Each nod In mydata
            _ItemNode = CType(nod, CustomsItemNode)

            If _ItemNode._FileOrFolder = CustomsItemNode.TyPeEnum.File Then _List.Add(_ItemNode)

        Next

        Dim FilesObtainedFromFolders As CustomNodeCollection =
            TreeListView1.RootNode.GetFilesBySearch(_List)

        _List.AddRange(FilesObtainedFromFolders)


        Dim _FileList = _List _
            .Where(Function(vas) Not vas.Commons().CheckFileViewState(Not CBool(PrivacyEnum.Private)) = -1 AndAlso
                                Not vas.Commons().CheckFileViewState(Not CBool(PrivacyEnum.Private)) = 1) _
            .ToList

        If _FileList Is Nothing OrElse _FileList.Count = 0 Then Return

#Disable Warning BC42016
        Dim vcx = _FileList(0).ApplyActionPrivacy
#Enable Warning BC42016
        Dim iResult = Await vcx.Set_Privacy_Node(_FileList, CBool(PrivacyEnum.Private))

        TreeListView1.UpdateItems()

        L_status.Text = iResult.StatusMessage

        ProgressIndicator1.Stop()
    End Sub


    Private Sub ShareAllCheckedItemsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShareAllCheckedItemsToolStripMenuItem.Click
        Dim _List As List(Of CustomsItemNode) = TreeListView1.CheckedItems.Cast(Of Object)().Select(Function(nod) CType(nod, CustomsItemNode)).ToList()
        If _List.Count > 0 Then

            ProgressIndicator1.Start()

            ' Checked items without a share link are left out. The status reads "<link1,link2>
            ' Shared".
            Dim Share_Links As List(Of String) = _List.Where(Function(vas) Not String.IsNullOrEmpty(vas._SharesDirectLink)).Select(Function(cmn) cmn._SharesDirectLink).ToList

            L_status.Text = "<" & String.Join(",", Share_Links) & "> " & "Shared"


            FuncCore.Logging(LoggingTable.LoggingEnum.Share, L_status.Text, Nothing)

            Using _AddUrls As New _AddUrls
                With _AddUrls
                    .CB_Shorten.Visible = True
                    .L_apptitle.Text = "Public Url"
                    .T_UrlsLines.Lines = Share_Links.ToArray
                End With

                If _AddUrls.ShowDialog() = DialogResult.OK Then
                End If

            End Using
            ProgressIndicator1.Stop()
        End If
    End Sub

#End Region


    ''----------------------------------------------------Banner Send To-----------------------------------------------------

#Region "&Send To.."


    Private Async Sub B_SendToIDM_Click(sender As Object, e As EventArgs) Handles B_SendToIDM.Click
        If TreeListView1.SelectedItems.Count = 0 Then Return

        Dim _Node As CustomsItemNode = TreeListView1.SelectedItems(0)
        ' Only files with a non-empty hash are sent; folders are ignored.
        If _Node._FileOrFolder <> CustomsItemNode.TyPeEnum.Directory AndAlso
            Not String.IsNullOrEmpty(_Node._Hash) Then
            Dim dwordarray = Await _Node.Commons().GetDirectLink(_Node._ID, SecureKeyEncoder)


            Dim strinMF As String = Nothing
            If dwordarray.Item3 IsNot Nothing AndAlso dwordarray.Item3.Count > 0 Then strinMF = dwordarray.Item3(0)
            ' An empty link removes the node from the tree view and stops; nothing is sent.
            If String.IsNullOrEmpty(strinMF) Then TreeListView1.Nodes.removeItem(_Node) : Return
            strinMF.ExportToIDM(_Node)

        End If

    End Sub


    Private Async Sub MB_Dropbox_Click(sender As Object, e As EventArgs) Handles MB_Dropbox.Click
        If TreeListView1.SelectedItems.Count = 0 Then Return
        Dim _Node As CustomsItemNode = TreeListView1.SelectedItems(0)

        If _Node._FileOrFolder <> CustomsItemNode.TyPeEnum.Directory AndAlso
            Not String.IsNullOrEmpty(_Node._Hash) Then
            ProgressIndicator1.Start()
            Dim dwordarray = Await _Node.Commons().GetDirectLink(_Node._ID, SecureKeyEncoder)


            Dim strinMF As String = Nothing
            If dwordarray.Item3 IsNot Nothing AndAlso dwordarray.Item3.Count > 0 Then strinMF = dwordarray.Item3(0)

            If String.IsNullOrEmpty(strinMF) Then TreeListView1.Nodes.removeItem(_Node) : Return

            If CloudsLoginAPI._Instance IsNot Nothing AndAlso CloudsLoginAPI._Instance.DropBox_Loggedin Then

                ' A logged-in account gets the link with its parameters removed and a path of "/"
                ' plus the node text, for example "/video.mp4". The fallback client below gets the
                ' full link.
                Dim getFullUrl = strinMF.removeParametres
                Dim Path = "/" & _Node.Text
                Await CloudsLoginAPI._Instance.DropBox_Save(getFullUrl, Path)

            Else
                Await ExpClnt.DropBox_Save(strinMF, "/" & _Node.Text)
            End If

            MainStatus = "Dropbox : Save from mediafire(URL) Done"

            ProgressIndicator1.Stop()

        End If

    End Sub


    Private Async Sub MB_PCloud_Click(sender As Object, e As EventArgs) Handles MB_PCloud.Click
        If TreeListView1.SelectedItems.Count = 0 Then Return
        Dim _Node As CustomsItemNode = TreeListView1.SelectedItems(0)

        If _Node._FileOrFolder <> CustomsItemNode.TyPeEnum.Directory AndAlso
            Not String.IsNullOrEmpty(_Node._Hash) Then
            ProgressIndicator1.Start()
            Dim dwordarray = Await _Node.Commons().GetDirectLink(_Node._ID, SecureKeyEncoder)


            Dim strinMF As String = Nothing
            If dwordarray.Item3 IsNot Nothing AndAlso dwordarray.Item3.Count > 0 Then strinMF = dwordarray.Item3(0)

            If String.IsNullOrEmpty(strinMF) Then TreeListView1.Nodes.removeItem(_Node) : Return

            If CloudsLoginAPI._Instance IsNot Nothing AndAlso CloudsLoginAPI._Instance.Pcloud_loggedin Then

                Dim getFullUrl = strinMF.removeParametres
                Dim Path = "/" & _Node.Text
                Await CloudsLoginAPI._Instance.Pcloud_Save(getFullUrl, Path)

            Else

                ' The status is set and the progress indicator stopped only when the fallback save
                ' returns True.
                If Await ExpClnt.pCloud_Save(strinMF, _Node.Text) Then

                    MainStatus = "PCloud : Save from mediafire(URL) Done"

                    ProgressIndicator1.Stop()
                End If
            End If
        End If
    End Sub


    Private Async Sub MB_Fembed_Click(sender As Object, e As EventArgs) Handles MB_Fembed.Click
        If TreeListView1.SelectedItems.Count = 0 Then Return
        Dim _Node As CustomsItemNode = TreeListView1.SelectedItems(0)

        If _Node._FileOrFolder <> CustomsItemNode.TyPeEnum.Directory AndAlso
            Not String.IsNullOrEmpty(_Node._Hash) Then
            ProgressIndicator1.Start()
            Dim dwordarray = Await _Node.Commons().GetDirectLink(_Node._ID, SecureKeyEncoder)


            Dim strinMF As String = Nothing
            If dwordarray.Item3 IsNot Nothing AndAlso dwordarray.Item3.Count > 0 Then strinMF = dwordarray.Item3(0)

            If String.IsNullOrEmpty(strinMF) Then TreeListView1.Nodes.removeItem(_Node) : Return

            LightBoxItm.CallUID = "SEND TO FEMBED"
            LightBoxItm.StartNode = _Node

            If CloudsLoginAPI._Instance IsNot Nothing AndAlso CloudsLoginAPI._Instance.Fembed_loggedin Then

                Dim getFullUrl = strinMF.removeParametres
                Dim Path = "/" & _Node.Text
                Await CloudsLoginAPI._Instance.Fembed_Save(getFullUrl, Path)


                Dim sep As ExportToCloud.EClient = Nothing
                Await sep.Fembed_ListFilesUnderLightBox(LightBoxItm, CircularNumirci.Current)


            Else

                Await ExpClnt.Fembed_Save(strinMF)

            End If

            MainStatus = "Fembed : Save from mediafire(URL) Done"

            ProgressIndicator1.Stop()

        End If


    End Sub

    Private Async Sub B_SendToMirrored_Click(sender As Object, e As EventArgs) Handles B_SendToMirrored.Click
        If TreeListView1.SelectedItems.Count = 0 Then Return
        Dim _Node As CustomsItemNode = TreeListView1.SelectedItems(0)

        If _Node._FileOrFolder <> CustomsItemNode.TyPeEnum.Directory AndAlso
            Not String.IsNullOrEmpty(_Node._Hash) Then
            ProgressIndicator1.Start()
            Dim dwordarray = Await _Node.Commons().GetDirectLink(_Node._ID, SecureKeyEncoder)


            Dim strinMF As String = Nothing
            If dwordarray.Item3 IsNot Nothing AndAlso dwordarray.Item3.Count > 0 Then strinMF = dwordarray.Item3(0)
            If String.IsNullOrEmpty(strinMF) Then TreeListView1.Nodes.removeItem(_Node) : Return

            ' Mirrored receives the unescaped Item1, while the other targets use the first link of
            ' Item3.
            Dim res As JObject = Await ExpClnt.Mirrored_AddRemote(Uri.UnescapeDataString(dwordarray.Item1))

            If res IsNot Nothing AndAlso res.Item("ticket") IsNot Nothing Then

                MainStatus = "mirrored : Save from mediafire(URL) Done"
                ' A listing by ticket starts only when no entry in InProcess has a "LastList" key.
                Dim getChk = CloudsLoginAPI.MirRoredMe.InProcess.Where(Function(cmn) cmn.ContainsKey("LastList"))
                If getChk Is Nothing OrElse getChk.Count = 0 Then Await CloudsLoginAPI.MirRoredMe.ListUploadStatus_bytickets(CType(res.Item("ticket"), JArray))
            End If

        End If

    End Sub

    ''' <summary>
    ''' A new EClient is built on every read, so the current proxy settings and timeout apply each
    ''' time and no client is shared between calls. A DownloadingUploadingTimeout of 30 gives a
    ''' 30-minute timeout.
    ''' </summary>
    Public ReadOnly Property ExpClnt As ExportToCloud.EClient
        Get
            Dim _Client As ExportToCloud.IClient
            Dim _Proxy As ExportToCloud.ProxyConfig = New ExportToCloud.ProxyConfig With {
                .ProxyIP = ReadOnlySettings.opt.ProxyIP,
                .ProxyPort = ReadOnlySettings.opt.ProxyPort,
                .ProxyUsername = ReadOnlySettings.opt.ProxyUsername,
                .ProxyPassword = ReadOnlySettings.opt.ProxyPassword,
                .SetProxy = ReadOnlySettings.opt.SetProxy}
            _Client = New ExportToCloud.EClient(Application.StartupPath & "\Settings\CLogins.db", _Proxy,
                                                TimeSpan.FromMinutes(ReadOnlySettings.opt.DownloadingUploadingTimeout), False)
            Return CType(_Client, ExportToCloud.EClient)
        End Get
    End Property

    Private Async Sub TSDDB_ExportTo_DropDownItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) _
        Handles TSDDB_ExportTo.DropDownItemClicked
    End Sub


#End Region

    Private Async Sub MB_Properties_Click(sender As Object, e As EventArgs) Handles MB_Properties.Click

        Dim _Node As CustomsItemNode = TreeListView1.SelectedItems(0)
        Dim _Node_Commons = _Node.Commons()
        Properties()

    End Sub

    Public Sub Properties()
        Dim _Node As CustomsItemNode = TreeListView1.SelectedItems(0)
        Dim _FileProperty As FileProperty
        Dim _FolderProperty As FolderProperty

        ' Root nodes match neither branch and leave the grid showing the previous object.
        If _Node._FileOrFolder = CustomsItemNode.TyPeEnum.File Then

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

            Me.PropertyGridEx1.SelectedObject = _FolderProperty

        End If
    End Sub

    Private Async Sub MB_CheckifFileExists_Click(sender As Object, e As EventArgs) Handles MB_CheckifFileExists.Click
        If TreeListView1.SelectedItems.Count = 0 Then Return

        Dim _Node As CustomsItemNode = TreeListView1.SelectedItems(0)

#Disable Warning BC42016
        Dim tast = _Node.ApplyActionFileComparison
#Enable Warning BC42016

        Using M As New OpenFileDialog

            If M.ShowDialog() <> DialogResult.OK Then Return
            ProgressIndicator1.Start()

            Dim result = Await tast.FilecomparisonCheck(M.FileName)

            L_status.Text = result.Item2

            ProgressIndicator1.Stop()

        End Using


    End Sub


    Private Async Sub MB_CheckifFolderExists_Click(sender As Object, e As EventArgs) Handles MB_CheckifFolderExists.Click
        If TreeListView1.SelectedItems.Count = 0 Then Return

        Dim _Node As CustomsItemNode = TreeListView1.SelectedItems(0)

#Disable Warning BC42016
        Dim fatast = _Node.ApplyActionFileComparison
#Enable Warning BC42016

        Using M As New FolderBrowserDialog

            If M.ShowDialog(New WindowWrapper(Me.Handle)) <> DialogResult.OK Then Return
            ProgressIndicator1.Start()

            Dim result = Await fatast.FolderComparisonCheck(M.SelectedPath)

            L_status.Text = result.Item2

            ProgressIndicator1.Stop()

        End Using


    End Sub


    ''-----------------------------------------------------EXPORT DATA---------------------------------------------------------

#Region "&Export Data"

    Private Sub ExcelToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ExcelToolStripMenuItem1.Click
        ProgressIndicator1.Start()

        Dim FDSC As New VistaSaveFileDialog
        With FDSC
            .Filter = "Excel 2003|*.xls|Excel 2007+|*.xlsx"
            .Title = "Save Excel File"
            .AddExtension = True
            .FilterIndex = 0
            .SupportMultiDottedExtensions = False
            .DefaultExt = ".xls"

            If Not (.ShowDialog <> DialogResult.OK OrElse String.IsNullOrEmpty(.FileName)) Then
#Disable Warning BC42016

                Dim testing = TreeListView1.CheckedItems.Cast(Of Object)().Select(Function(cmn) CType(cmn, CustomsItemNode))
#Enable Warning BC42016
                ' One row is written per checked item, with no header. The columns are path, link,
                ' direct link, one-time link, share link, size, ID, created date and hash.
                ' LoadFromArrays starts at A1.
                Dim content = testing. _
                    Select(Function(vas1) New String() {vas1.FullPath, (vas1._link),
                                                              (vas1._Directlink),
                                                              (vas1._OneTimeDownloadLink),
                                                              (vas1._SharesDirectLink), (vas1._Size_Str), (vas1._ID), (vas1._CreatedDate), (vas1._Hash)}).ToList


                Dim _FileInfo = New FileInfo(.FileName)

                ' ExcelPackage writes the Open XML workbook format whatever extension was chosen.
                Using package = New OfficeOpenXml.ExcelPackage(_FileInfo)
                    Dim Sheet = package.Workbook.Worksheets.Add("MediaFire_Sheet")
                    Sheet.Cells.LoadFromArrays(content) ' Add your list to the sheet
                    package.Save()

                End Using
                L_status.Text = content.Count & " items successfully exported"
            End If

        End With
        ProgressIndicator1.Stop()

    End Sub

    Private Sub TxtToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles TxtToolStripMenuItem1.Click
        Dim delimiter As String = ","
        Dim FDSC As New SaveFileDialog
        With FDSC
            .Title = "Save Text File"
            .Filter = "Text File (.txt) | *.txt"

            If .ShowDialog <> DialogResult.OK Then Return
            If String.IsNullOrEmpty(.FileName) Then Return
            ' StreamWriter replaces any existing file with the same name.
            Using OBJtextwrite As New StreamWriter(.FileName)
                Dim count As Integer = 0
                For Each _Node As CustomsItemNode In TreeListView1.CheckedItems
                    ' Fields are written unquoted, so a comma inside a name or date adds columns
                    ' to that row.
                    OBJtextwrite.WriteLine("{0},{1},{2}",
                                                  (_Node.Text),
                                                  (_Node._Size_Str),
                                                  (_Node._CreatedDate))


                    count += 1
                    Status(L_status)
                    L_status.Text = count & "/" & TreeListView1.CheckedItems.Count _
                                             & " items successfully exported"

                Next
            End Using

        End With
    End Sub


#End Region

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

    Private Async Sub T_SearchKeyword_BTNButtonClicked(sender As Object, e As System.EventArgs) Handles T_SearchKeyword.BTNButtonClicked
        ' While FuncCore.IsSearchMode is set, a click starts no further search.
        If FuncCore.IsSearchMode Then Return

        ProgressIndicator1.Start()
        Dim _Search = TreeListView1.RootNode.Search_Files(LightBoxItm, T_SearchKeyword.Text,
                                                           CallEnumCallUID.SEARCH,
                                                           CType(FilesFilterEnum.AllFiles_Folders_CaseSensitive, utilitiez.FilesFilterEnum), 200)

        ' Redraw is suspended while the awaited search fills the list, and resumes after the
        ' status text is set.
        TreeListView1.BeginUpdate()
#Disable Warning BC42016
        Dim fg = Await _Search
#Enable Warning BC42016
        L_status.Text = fg
        TreeListView1.EndUpdate()

        ProgressIndicator1.Stop()
    End Sub


    Sub SreachPreparing()

        ' Enum.GetValues returns the members sorted by value, so index 0 selects the lowest-valued
        ' filter.
        CBox_type.Items.AddRange(System.Enum.GetValues(GetType(FilesFilterEnum)).Cast(Of FilesFilterEnum).Select(Function(cmn) cmn.ToString).ToArray)
        CBox_type.SelectedIndex = 0

        Dim img As System.Drawing.Image = System.Drawing.Image.FromStream(New System.IO.MemoryStream(Global.System.Convert.FromBase64String(
            "iVBORw0KGgoAAAANSUhEUgAAAA0AAAANCAYAAABy6+R8AAAAAXNSR0IArs4c6QAAAARnQU1BAACxjwv8YQUAAAAJcEhZcwAADsMAAA7DAcdvqGQAAACISURBVChTY6Av+LeAof7/AoYzIPxvPsPpfwsZ7KFSuMG/zYJf/++X/Q/D//bL/vl3QP4tBt4tuRKqBajpmOq//6c0/hPC/46r/oVqAWo6qf4NmyJ0DFIH1cLA8P+kxgdsijAwUB1UCz01/Tul/harIjQMUgfVAgoIjVqg4BlCGKQOqoUugIEBAIbCCHxQF0mAAAAAAElFTkSuQmCC")))

        Dim mylist As New ImageList
        ' The decoded image is the only entry in the list, at index 0.
        mylist.Images.Add(0, img)

        TreeComboBox1.Images = mylist

        TreeComboBox1.Height = 29

    End Sub

    Private Sub TreeComboBox1_DropDown(sender As Object, e As EventArgs) Handles TreeComboBox1.DropDown
        ' The combo copy is rebuilt only when at least one top-level node has a local fileName
        ' that exists. The first copied node is then selected.
        If (From _Node As CustomsItemNode In TreeListView1.Nodes _
        Where Not _Node.Text Is Nothing AndAlso (File.Exists(_Node.fileName)) Select _Node).Count > 0 Then

            TreeComboBox1.Nodes.Clear()
            Search.CopyTreeNodes(TreeListView1, TreeComboBox1)
            TreeComboBox1.SelectedNode = TreeComboBox1.Nodes(0)

        End If


    End Sub


    ''*************************************** Usage count********************************************

    Private Async Sub L_UsageResult_Click(sender As Object, e As EventArgs) Handles L_UsageResult.Click
#Disable Warning BC42016
        Dim jn = Await GetUsage()
#Enable Warning BC42016

    End Sub


    Private Sub MB_RecycleBinList_Click(sender As Object, e As EventArgs) Handles MB_RecycleBinList.Click, TSB_RecycleBin.Click
        Dim frmrecyclebin = New _RecycleBin

        If frmrecyclebin.ShowDialog() = DialogResult.OK Then
        End If
    End Sub


    Private Sub MB_ListPublicUrls_Click(sender As Object, e As EventArgs) Handles MB_ListPublicUrls.Click
        Dim frmaccountpublic = New _AccountPublicLinks

        If frmaccountpublic.ShowDialog() = DialogResult.OK Then
        End If
    End Sub

End Class


Partial Public Class MainForm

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
