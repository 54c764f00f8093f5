' Drives the main window of a cloud-storage explorer built on the MediafireSDK client: logging in,
' listing items in a tree view and acting on checked nodes. Connecting creates the shared client
' mdfr and the root node GrandRoot, which every other handler uses, so the connect path must
' succeed before the rest can work; the toolbars are only enabled at the end of that path. Batch
' handlers split the checked nodes into folder and file ID arrays and call the service for each
' kind, or once per item when sharing. Copy, move, share and unshare then rebuild the tree from
' GrandRoot, while delete removes nodes in place. Service failures arrive as MediafireException
' and are shown in a dialog or the status label.
Imports MediafireSDK
Imports MediafireSDK.JSON
Imports MediafireSDK.Utilitiez

Partial Public Class MainForm
    Inherits Form

    ''' <summary>
    ''' Runs only when the login dialog returns OK; a MediafireException anywhere along the way
    ''' shows its message and stops the progress indicator, leaving the toolbars as they were.
    ''' </summary>
    Private Async Sub TSB_FILE_Connect_Click(sender As Object, e As EventArgs)
        Dim mf_Login = New _login()
        If mf_Login.ShowDialog() = DialogResult.OK Then
            'connecting to mediafire
            Try
                ProgressIndicator1.Start()
                ' A session token is fetched first; its session_token, the same credentials and
                ' the connection settings below are what build the client.
                Dim GST = Await Authentication.Get10MinToken(mf_Login.LoginNode.Username, mf_Login.LoginNode.Password)
                ' The timeout option is read as minutes, so a setting of 5 gives a five-minute
                ' span; CInt needs the stored proxy port to be numeric.
                Dim ThisConSetting As New ConnectionSettings() With {.CloseConnection = True, .TimeOut = TimeSpan.FromMinutes(ReadOnlySettings.opt.DownloadingUploadingTimeout),
                .Proxy = New ProxyConfig With {.ProxyIP = ReadOnlySettings.opt.ProxyIP, .ProxyPort = CInt(ReadOnlySettings.opt.ProxyPort), .ProxyUsername = ReadOnlySettings.opt.ProxyUsername, .ProxyPassword = ReadOnlySettings.opt.ProxyPassword, .SetProxy = ReadOnlySettings.opt.SetProxy}}
                mdfr = New MClient(GST.response.session_token, mf_Login.LoginNode.Username, mf_Login.LoginNode.Password, ThisConSetting)
                ' The first call on the new client; its sizes fill the quota label and its display
                ' name also labels the root node.
                Dim use = Await mdfr.Account.UserInfo()
                L_UsageResult.Text = $"Quota: {FuncCore.ConvSize(use.response.user_info.used_storage_size)}/{FuncCore.ConvSize(use.response.user_info.storage_limit)} - ({use.response.user_info.display_name})"
                ' The credentials are kept in form fields once the client is working.
                mf_user = mf_Login.LoginNode.Username
                mf_pass = mf_Login.LoginNode.Password
                With mf_Login.LoginNode
                    ' The login record is stamped with the current time before it is saved back
                    ' through the settings API.
                    ._UsedDate = DateTime.Now
                End With

                ReadOnlySettings.CLoginAPI.Update.MediaFire(mf_Login.LoginNode)
                ' The account's root folder (empty key) heads the tree; its content loads below it.
                GrandRoot = New CustomsItemNode With {.Text = use.response.user_info.display_name, ._Name = "Root", ._ID = String.Empty, ._FileOrFolder = CustomsItemNode.TyPeEnum.Root, .ImageIndex = 1}
                TreeListView1.Nodes.Clear()
                TreeListView1.Nodes.Add(GrandRoot)
                ' The tree is cleared first, so a reconnect replaces the previous listing; the
                ' root's content loads with the configured result limit.
                Await Get_FoldersFiles(GrandRoot, ReadOnlySettings.opt.LimitResults, 1)
                ' These controls are enabled only after the first listing has loaded without an
                ' exception.
                TSB_refresh.Enabled = True
                ToolStrip_Checked.Enabled = True
                P_search.Enabled = True
                L_UsageResult.Enabled = True
                TSB_tasks.Enabled = True
                ToolStrip1.Enabled = True
                ' Built-in drag-and-drop is the inverse of the uploading-by-drag option: when that
                ' option is on, the default behaviour is off.
                TreeListView1.AllowDefaultDragDrop = Not ReadOnlySettings.opt.UploadingFilesByDragDrop
                Status(L_status)
                SreachPreparing()
                ProgressIndicator1.Stop()
            Catch ex As MediafireException
                ThrowError(ex.Message)
                ProgressIndicator1.Stop()
                Exit Sub
            End Try

        End If
    End Sub

    Private Async Sub DeleteCheckedItems(sender As Object, e As EventArgs)
        ' With nothing checked there is no prompt and no service call.
        Dim checkedNodes = GetCheckedNodes()
        If checkedNodes.Count.Equals(0) Then Exit Sub
        If MessageBox.Show(String.Format("Are you sure about deleting [{0}] item/s. ?", checkedNodes.Count), "Deleting", MessageBoxButtons.YesNo) = DialogResult.Yes Then
            ProgressIndicator1.Start()
            Try
                ' Every node that is not a file (a folder or the root) goes into the folder list.
                Dim folderIds = checkedNodes.Where(Function(n) n._FileOrFolder <> CustomsItemNode.TyPeEnum.File).Select(Function(n) n._ID).ToArray()
                Dim fileIds = checkedNodes.Where(Function(n) n._FileOrFolder = CustomsItemNode.TyPeEnum.File).Select(Function(n) n._ID).ToArray()
                ' Each kind is trashed with one batch call, and only when it has items; for
                ' example, 2 folders and 3 files make two calls and the status reads <5> Items
                ' Deleted.
                If folderIds.Count > 0 Then
                    Await mdfr.Data.Folders(folderIds).Trash()
                End If
                If fileIds.Count > 0 Then
                    Await mdfr.Data.Files(fileIds).Trash()
                End If
                L_status.Text = String.Format("<{0}> Items Deleted", folderIds.Count + fileIds.Count)
                FuncCore.Logging(LoggingTable.LoggingEnum.Delete, L_status.Text)
                ' Nodes leave the tree only after both trash calls return; if either throws, the
                ' tree is left unchanged.
                checkedNodes.ForEach(Sub(n) n.Parent.Nodes.Remove(n))
            Catch ex As MediafireException
                MsgBox(ex.Message)
            End Try
            ProgressIndicator1.Stop()
        End If
    End Sub

    ''' <summary>
    ''' Copies the checked items into the folder picked in the folder dialog; nothing happens when
    ''' no item is checked or the dialog is cancelled.
    ''' </summary>
    Private Async Sub CopyCheckedItems(sender As Object, e As EventArgs)
        Dim checkedNodes = GetCheckedNodes()
        If checkedNodes.Count.Equals(0) Then Exit Sub
        Using foldersDialog As New _Folders()
            foldersDialog.L_apptitle.Text = "Copy"
            If foldersDialog.ShowDialog() = DialogResult.OK Then
                ' The dialog's selection is passed straight to the service as the destination
                ' folder key.
                Dim targetId = foldersDialog.TheSelectedNode
                Dim folderIds = checkedNodes.Where(Function(n) n._FileOrFolder <> CustomsItemNode.TyPeEnum.File).Select(Function(n) n._ID).ToArray()
                Dim fileIds = checkedNodes.Where(Function(n) n._FileOrFolder = CustomsItemNode.TyPeEnum.File).Select(Function(n) n._ID).ToArray()
                Try
                    ' Folders go before files; if the folder call throws, the file call is skipped
                    ' and no status or log entry is written.
                    If folderIds.Count > 0 Then
                        Await mdfr.Data.Folders(folderIds).Copy(targetId)
                    End If
                    If fileIds.Count > 0 Then
                        Await mdfr.Data.Files(fileIds).Copy(targetId)
                    End If
                    L_status.Text = String.Format("<{0}> Items Copied", folderIds.Count + fileIds.Count)
                    FuncCore.Logging(LoggingTable.LoggingEnum.Copy, L_status.Text)
                    ' The tree is reloaded from the root, not by editing nodes in place.
                    Await RefreshAfterTaskFire(GrandRoot, True)
                Catch ex As MediafireException
                    MsgBox(ex.Message)
                End Try
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Same flow as copying, except that the service moves the items before the tree is rebuilt
    ''' from the root.
    ''' </summary>
    Private Async Sub MoveCheckedItems(sender As Object, e As EventArgs)
        Dim checkedNodes = GetCheckedNodes()
        If checkedNodes.Count.Equals(0) Then Exit Sub
        Using foldersDialog As New _Folders()
            foldersDialog.L_apptitle.Text = "Move"
            If foldersDialog.ShowDialog() = DialogResult.OK Then
                Dim targetId = foldersDialog.TheSelectedNode
                Dim folderIds = checkedNodes.Where(Function(n) n._FileOrFolder <> CustomsItemNode.TyPeEnum.File).Select(Function(n) n._ID).ToArray()
                Dim fileIds = checkedNodes.Where(Function(n) n._FileOrFolder = CustomsItemNode.TyPeEnum.File).Select(Function(n) n._ID).ToArray()
                Try
                    If folderIds.Count > 0 Then
                        Await mdfr.Data.Folders(folderIds).Move(targetId)
                    End If
                    If fileIds.Count > 0 Then
                        Await mdfr.Data.Files(fileIds).Move(targetId)
                    End If
                    L_status.Text = String.Format("<{0}> Items Moved", folderIds.Count + fileIds.Count)
                    FuncCore.Logging(LoggingTable.LoggingEnum.Move, L_status.Text)
                    Await RefreshAfterTaskFire(GrandRoot, True)
                Catch ex As MediafireException
                    MsgBox(ex.Message)
                End Try
            End If
        End Using
    End Sub

    ''' <summary>
    ''' A drop is accepted only onto a folder node, and only after the user confirms.
    ''' Every other case sets Cancel, and the result is False.
    ''' </summary>
    Friend Async Function TreeListView1_BeforeNodeDrop(Node As CustomsItemNode, NewParentNode As CustomsItemNode) As Task(Of Boolean)
        ' Cancel starts as False, so only the path that completes a move returns True.
        Dim Cancel As Boolean
        If NewParentNode IsNot Nothing Then
            If NewParentNode._FileOrFolder <> CustomsItemNode.TyPeEnum.File Then
                If MessageBox.Show(String.Format("Are you sure about moving [{0}] to [{1}] ?", Node.Text, NewParentNode.Text), "Moving", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                    ProgressIndicator1.Start()
                    Try
                        ' Dropping the root node itself is refused without calling the service.
                        If Node IsNot GrandRoot Then
                            ' The dragged node's type picks the single-file or single-folder move;
                            ' the new parent's key is the destination.
                            If Node._FileOrFolder = CustomsItemNode.TyPeEnum.File Then Await mdfr.Data.File(Node._ID).Move(NewParentNode._ID) Else Await mdfr.Data.Folder(Node._ID).Move(NewParentNode._ID)
                            L_status.Text = String.Format("<{0}> Moved to: <{1}>", Node.Text, NewParentNode.Text)
                            FuncCore.Logging(LoggingTable.LoggingEnum.Move, L_status.Text)
                            Await RefreshAfterTaskFire(GrandRoot, True)
                        Else
                            Cancel = True
                        End If
                    Catch ex As MediafireException
                        ' A failed move shows the error and cancels, so the drop does not change
                        ' the tree.
                        ThrowError(ex.Message)
                        Cancel = True
                    End Try
                    ProgressIndicator1.Stop()
                Else
                    Cancel = True
                End If
            Else
                Cancel = True
            End If
        Else
            Cancel = True
        End If
        Return Not Cancel
    End Function

    ''' <summary>
    ''' Makes every checked item public with one call per item instead of a batch; with nothing
    ''' checked no privacy call is made, the status reads &lt;0&gt; Items Shared and the tree is
    ''' still rebuilt.
    ''' </summary>
    Private Async Sub ShareCheckedItems(sender As Object, e As EventArgs)
        Dim checkedNodes = GetCheckedNodes()
        ProgressIndicator1.Start()
        Try
            Dim folderIds = checkedNodes.Where(Function(n) n._FileOrFolder <> CustomsItemNode.TyPeEnum.File).Select(Function(n) n._ID).ToArray()
            Dim fileIds = checkedNodes.Where(Function(n) n._FileOrFolder = CustomsItemNode.TyPeEnum.File).Select(Function(n) n._ID).ToArray()
            If folderIds.Count > 0 Then
                For Each folderId In folderIds
                    ' Calls are awaited one at a time, so if one fails, the items before it are
                    ' already public and the rest are left as they were.
                    Await mdfr.Share.ChangeFolderPrivacy(folderId, PrivacyEnum.public)
                Next
            End If
            If fileIds.Count > 0 Then
                For Each fileId In fileIds
                    Await mdfr.Share.ChangeFilePrivacy(fileId, PrivacyEnum.public)
                Next
            End If
            L_status.Text = String.Format("<{0}> Items Shared", folderIds.Count + fileIds.Count)
            Await RefreshAfterTaskFire(GrandRoot, True)
        Catch ex As MediafireException
            ' Errors here go to the status label, not to a dialog.
            L_status.Text = ex.Message
        End Try
        ProgressIndicator1.Stop()
    End Sub

    ''' <summary>
    ''' Mirror of sharing that sets each checked item private, with the same per-item calls, the
    ''' same partial-failure behaviour and the same full refresh.
    ''' </summary>
    Private Async Sub UnshareCheckedItems(sender As Object, e As EventArgs)
        Dim checkedNodes = GetCheckedNodes()
        ProgressIndicator1.Start()
        Try
            Dim folderIds = checkedNodes.Where(Function(n) n._FileOrFolder <> CustomsItemNode.TyPeEnum.File).Select(Function(n) n._ID).ToArray()
            Dim fileIds = checkedNodes.Where(Function(n) n._FileOrFolder = CustomsItemNode.TyPeEnum.File).Select(Function(n) n._ID).ToArray()
            If folderIds.Count > 0 Then
                For Each folderId In folderIds
                    Await mdfr.Share.ChangeFolderPrivacy(folderId, PrivacyEnum.private)
                Next
            End If
            If fileIds.Count > 0 Then
                For Each fileId In fileIds
                    Await mdfr.Share.ChangeFilePrivacy(fileId, PrivacyEnum.private)
                Next
            End If
            L_status.Text = String.Format("<{0}> Items UnShared", folderIds.Count + fileIds.Count)
            Await RefreshAfterTaskFire(GrandRoot, True)
        Catch ex As MediafireException
            L_status.Text = ex.Message
        End Try
        ProgressIndicator1.Stop()
    End Sub

    Private Async Sub T_SearchKeyword_KeyDown(sender As Object, e As KeyEventArgs) Handles T_SearchKeyword.KeyDown
        ' Searches only on Enter with a non-empty keyword; clearing the tree first makes the
        ' results replace the folder listing.
        If e.KeyCode = Keys.Enter AndAlso Not String.IsNullOrEmpty(T_SearchKeyword.Text) Then
            TreeListView1.Nodes.Clear()
            Await searchFILEs()
        End If
    End Sub

    ''' <summary>
    ''' Unlike the Enter key path, the button searches even when the keyword box is empty.
    ''' </summary>
    Private Async Sub SearchButton_Click(sender As Object, e As EventArgs)
        TreeListView1.Nodes.Clear()
        Await searchFILEs()
    End Sub

    Async Function searchFILEs() As Task
        ProgressIndicator1.Start()
        Try
            ' The filter is cast from the combo box's selected index, so the combo's item order
            ' must match FilesFilterEnum; the result limit and start page come from numeric boxes
            ' whose Decimal values are converted to Int32.
            Dim result = Await mdfr.Data.Root().Search(T_SearchKeyword.Text, CType(CBox_type.SelectedIndex, FilesFilterEnum), SortEnum.asc, Decimal.ToInt32(Num_ResultsLimit.Value), Decimal.ToInt32(Num_StartPage.Value))
            ' Results are added as top-level nodes, folders before files.
            For Each fld In result.response.FoldersList
                TreeListView1.Nodes.Add(MaKeSingleFolderNode(fld))
            Next
            For Each fil In result.response.FilesList
                TreeListView1.Nodes.Add(MaKeSingleFileNode(fil))
            Next
        Catch ex As MediafireException
            ThrowError(ex.Message)
        End Try
        ProgressIndicator1.Stop()
    End Function

    ''' <summary>
    ''' Makes three service calls, fills fixed rows of the summary list by index and then shows the
    ''' dialog.
    ''' </summary>
    Private Async Sub TSMI_AccountSummary_Click(sender As Object, e As EventArgs)
        Dim AccountSummaryF As New _AccountSummary()
        ProgressIndicator1.Start()
        Try
            Dim uinfo = Await mdfr.Account.UserInfo()
            Dim quota = Await mdfr.Account.SpaceQuota()
            ' The empty key addresses the account root, whose metadata supplies the total file and
            ' folder counts for rows 7 and 8.
            Dim store_res = Await mdfr.Data.Folder(String.Empty).Metadata()
            AccountSummaryF.ListViewEmbeddedControls1.Items(0).SubItems(1).Text = uinfo.response.user_info.first_name
            AccountSummaryF.ListViewEmbeddedControls1.Items(1).SubItems(1).Text = uinfo.response.user_info.last_name
            AccountSummaryF.ListViewEmbeddedControls1.Items(2).SubItems(1).Text = uinfo.response.user_info.email
            ' Row 3 gets a segmented bar whose maximum is the storage limit plus the bonus, both
            ' parsed with Val; limits of "100" and "20" give a maximum of 120.
            AccountSummaryF.ListViewEmbeddedControls1.AddEmbeddedControl(AccountSummaryF.CreateSegmentProgressBar(quota.response.storage_used, Val(quota.response.storage_limit) + Val(quota.response.storage_bonus), uinfo.response.user_info.StorageOverQuota), 1, 3)
            AccountSummaryF.ListViewEmbeddedControls1.Items(4).SubItems(1).Text = FuncCore.ConvSize(quota.response.bandwidth_used)
            ' Rows 5 and 6 show today's streaming bandwidth and one-time keys against their
            ' limits, with the over-quota flag always False.
            AccountSummaryF.ListViewEmbeddedControls1.AddEmbeddedControl(AccountSummaryF.CreateSegmentProgressBar(quota.response.streaming_bandwidth_today, quota.response.streaming_bandwidth_limit, False), 1, 5)
            AccountSummaryF.ListViewEmbeddedControls1.AddEmbeddedControl(AccountSummaryF.CreateSegmentProgressBar(quota.response.one_time_keys_today, quota.response.one_time_keys_limit, False), 1, 6)
            AccountSummaryF.ListViewEmbeddedControls1.Items(7).SubItems(1).Text = CStr(store_res.response.folder_info.total_files)
            AccountSummaryF.ListViewEmbeddedControls1.Items(8).SubItems(1).Text = CStr(store_res.response.folder_info.total_folders)
            AccountSummaryF.ListViewEmbeddedControls1.Items(9).SubItems(1).Text = quota.response.storage_bonus
        Catch ex As MediafireException
            ' On failure the summary dialog is never shown.
            ThrowError(ex.Message)
            Return
        End Try
        ProgressIndicator1.Stop()
        ' The dialog's result is not acted on.
        If AccountSummaryF.ShowDialog() = DialogResult.OK Then
        End If
    End Sub
End Class
