' Builds and refreshes a tree node that lists folder contents fetched through
' MainForm.mdfr.Data.Folder, adding one ItemTreeNode per folder and file. LoadFolder and
' LoadMoreFiles disable the node, await a fetch, then re-enable it. LoadMoreButton's Tag carries
' the next file page number between these calls, so GetFilesFolders must run before LoadMore.
' Folder creation and upload report progress in StatusCell and then replay a double-click on the
' node through InvokeDoubleClick. ShowQuota formats the account's storage and bandwidth figures
' for ShowText.
Imports DevComponents.AdvTree
Imports MediafireSDK
Imports MediafireSDK.JSON
Imports MediafireSDK.Utilitiez

Partial Public Class DataTreeNode
    Inherits Node
    ''' <summary>
    ''' Passed to every folder ItemTreeNode created in GetFilesFolders; it does not change what this
    ''' node itself loads.
    ''' </summary>
    Public NoFiles As Boolean = False


    ''' <summary>
    ''' With True the node starts with one placeholder child tagged LoadMoreFolders, otherwise one
    ''' tagged LoadMoreFiles. Either way the child cannot be expanded by double-click and gets an
    ''' extra LabelItem cell, and GetFilesFolders later clears it with the other children.
    ''' </summary>
    Public Sub New(loadMoreNodes As Boolean)
        MyBase.New()
        If loadMoreNodes = True Then
            Dim NewNode As New DevComponents.AdvTree.Node
            NewNode.TagString = "LoadMoreFolders"
            NewNode.DoubleClickExpandsNode = False
            NewNode.Text = SystemStrings.LoadMoreFolders
            Dim Label2 As New DevComponents.DotNetBar.LabelItem()
            NewNode.Cells.Add(Label2)
            Me.Nodes.Add(NewNode)
        Else


            Dim NewNode As New DevComponents.AdvTree.Node
            NewNode.TagString = "LoadMoreFiles"
            NewNode.DoubleClickExpandsNode = False
            NewNode.Text = SystemStrings.LoadMoreFiles
            Dim Label2 As New DevComponents.DotNetBar.LabelItem()
            NewNode.Cells.Add(Label2)
            Me.Nodes.Add(NewNode)
        End If
    End Sub
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' The node is disabled for the whole await so it cannot be used while its children are being
    ''' replaced.
    ''' </summary>
    Public Async Function LoadFolder() As Task
        Me.Enabled = False
        Await GetFilesFolders()
        Me.Enabled = True
    End Function

    Public Async Function LoadMoreFiles() As Task
        Me.Enabled = False
        Await LoadMore()
        Me.Enabled = True
    End Function

    Private Async Function GetFilesFolders() As Task
        Try
            Me.Nodes.Clear()
            ' Each full reload drops all existing children, including any placeholder, and
            ' restarts paging at page 1.
            Me.LoadMoreButton.Tag = 1
            ' Folders come in a single request of up to 1000 items at the current page; only the
            ' file list below drives the paging state.
            Dim foldersList As JSON_ListFolder = Await MainForm.mdfr.Data.Folder("").ListFolders(Limit:=1000, Page:=Me.LoadMoreButton.Tag)
            For Each item As Folder In foldersList.response.folder_content.FoldersList
                Me.Nodes.Add(New ItemTreeNode(item, Me.NoFiles))
            Next
            Dim filesList As JSON_ListFolder = Await MainForm.mdfr.Data.Folder("").ListFiles(Limit:=ReadOnlySettings.opt.LimitResults, Page:=Me.LoadMoreButton.Tag)
            For Each item As File In filesList.response.folder_content.FilesList
                Me.Nodes.Add(New ItemTreeNode(item))
            Next
            ' Example: page 1 returns HasMore True, so the button is enabled and Tag becomes 2 for
            ' the next LoadMore. When HasMore is False, the button is disabled and Tag goes back
            ' to 1.
            If filesList.response.folder_content.HasMore = True Then
                Me.LoadMoreButton.Enabled = True
                Me.LoadMoreButton.Tag += 1
            Else
                Me.LoadMoreButton.Enabled = False
                Me.LoadMoreButton.Tag = 1
            End If
        Catch ex As MediafireException
            ' API errors are shown in a message box, and Expand below still runs, showing whatever
            ' children were added before the failure.
            MsgBox(ex.Message)
        End Try
        Me.Expand()
    End Function

    ''' <summary>
    ''' Appends the next file page without clearing, using the page number left in
    ''' LoadMoreButton.Tag by the previous fetch, then advances or resets it the same way
    ''' GetFilesFolders does.
    ''' </summary>
    Private Async Function LoadMore() As Task
        Try
            Dim list As JSON_ListFolder = Await MainForm.mdfr.Data.Folder("").ListFiles(Limit:=ReadOnlySettings.opt.LimitResults, Page:=Me.LoadMoreButton.Tag)
            For Each item As File In list.response.folder_content.FilesList
                Me.Nodes.Add(New ItemTreeNode(item))
            Next
            If list.response.folder_content.HasMore = True Then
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

    ''' <summary>
    ''' Builds a left-button event for this node and hands it to MainForm.AdvTree1, so the tree's
    ''' double-click handling runs as if the user had clicked. CreateNewFolder and UploadFolder call
    ''' it after their work, and the upload status text describes this as refreshing.
    ''' </summary>
    Sub InvokeDoubleClick()
        Dim EvArgs As DevComponents.AdvTree.AdvTreeNodeMouseEventArgs
        EvArgs = New DevComponents.AdvTree.AdvTreeNodeMouseEventArgs(MouseButtons.Left, 5, 5, 0, Me)


        MainForm.AdvTree1.InvokeNodeDoubleClick(EvArgs)
    End Sub
    Dim TreeCombo As Controls.TreeCombo

    ''' <summary>
    ''' Same as InvokeDoubleClick, but raised on the tree inside the given TreeCombo, and the combo
    ''' is stored in the TreeCombo field before the event is raised.
    ''' </summary>
    Sub InvokeDoubleClickTreeCombo(treeCombo As Controls.TreeCombo)
        Dim EvArgs As DevComponents.AdvTree.AdvTreeNodeMouseEventArgs
        EvArgs = New DevComponents.AdvTree.AdvTreeNodeMouseEventArgs(MouseButtons.Left, 5, 5, 1, Me)
        Me.TreeCombo = treeCombo

        CType(treeCombo.Tree, AdvTree).InvokeNodeDoubleClick(EvArgs)
    End Sub

    Private Async Function CreateNewFolder() As Task
        Dim NewFolderForm As New _CreateNewFolder
        ' The dialog opens with a generated name already filled in, so the user can accept it or
        ' type another.
        NewFolderForm.T_NewFolderName.Text = ISisFunctions.GenerateRandomString.RandomString10Chart(6)

        ' Cancelling leaves StatusCell untouched and creates nothing.
        If NewFolderForm.ShowDialog <> DialogResult.OK Then
            Exit Function
        Else
            Me.StatusCell.Text = "<font color=""MediumSeaGreen"">(Creating...)</font>"
        End If
        Try
            ' The new folder takes whatever the text box holds when the dialog closes. Success is
            ' confirmed in StatusCell before the double-click is replayed, and a failure shows the
            ' API message in red instead.
            Dim CreateFolder As JSON_CreateNewFolder = Await MainForm.mdfr.Data.Folder("").Create(NewFolderForm.T_NewFolderName.Text)
            Me.StatusCell.Text = "<font color=""MediumSeaGreen"">(Created Successfully)</font>"
            Me.InvokeDoubleClick()
        Catch ex As MediafireException
            Me.StatusCell.Text = $"<font color=""Red"">({ex.Message})</font>"
        End Try

    End Function

    Private Async Sub DeleteFolder(Silence As Boolean)
        ' With Silence True the confirmation prompt is skipped; otherwise any answer other than
        ' Yes returns at once.
        If Silence = False Then
            If MessageBox.Show($"Are you sure to delete selected folder { CType(Me, DataTreeNode).Text}?", "Delete", MessageBoxButtons.YesNo) <> DialogResult.Yes Then
                Exit Sub
            End If
        End If

    End Sub

    Private Async Function UploadFolder() As Task
        Try
            Dim fbd As New DeQma.FileFolderDialogs.VistaFolderBrowserDialog
            fbd.ShowNewFolderButton = True
            fbd.UseDescriptionForTitle = True
            fbd.Description = "Select folder to upload"
            If fbd.ShowDialog() = DialogResult.OK AndAlso fbd.SelectedPath IsNot String.Empty Then
                Dim dirInfo As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(fbd.SelectedPath)
                ' The remote folder is named after the local directory's last path segment, and
                ' its returned FolderID becomes the target of POST_UploadFolder.
                Dim CreateFolder As JSON_CreateNewFolder = Await MainForm.mdfr.Data.Folder("").Create(dirInfo.Name)

                Await Me.POST_UploadFolder(fbd.SelectedPath, CreateFolder.response.FolderID)
            End If

        Catch ex As MediafireException
            ' An API error shows in red and exits before the success message and the replayed
            ' double-click.
            Me.StatusCell.Text = $"<font color=""Red"">({ex.Message})</font>"
            Exit Function
        End Try
        Me.StatusCell.Text = "<font color=""MediumSeaGreen"">(Uploaded Successfully, Refreshing...)</font>"
        ' The success status stays visible for five seconds before the double-click is replayed.
        Await Task.Delay(TimeSpan.FromSeconds(5))
        Me.InvokeDoubleClick()
    End Function


#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42106 ' Function doesn't return a value on all code paths
    Private Async Function ShowQuota() As Task
        ' Each figure from the quota response goes through ConvSize and is written as one labelled
        ' line, giving seven lines after the heading.
        Dim list As JSON_SpaceQuota = Await MainForm.mdfr.Account.SpaceQuota

        Dim DataString As New System.Text.StringBuilder
        DataString.AppendLine("Quota:")
        DataString.AppendLine(String.Format("Total Storage: {0}", ConvSize(list.response.storage_limit)))
        DataString.AppendLine(String.Format("Used Storage: {0}", ConvSize(list.response.storage_used)))
        DataString.AppendLine(String.Format("Bonus Storage: {0}", ConvSize(list.response.storage_bonus)))
        DataString.AppendLine(String.Format("Total Bandwidth: {0}", ConvSize(list.response.bandwidth_limit)))
        DataString.AppendLine(String.Format("Used Bandwidth: {0}", ConvSize(list.response.bandwidth_used)))
        DataString.AppendLine(String.Format("Total Streaming: {0}", ConvSize(list.response.streaming_bandwidth_limit)))
        DataString.AppendLine(String.Format("Used Streaming: {0}", ConvSize(list.response.streaming_bandwidth_today)))
        Me.ShowText(DataString.ToString)
    End Function
#Enable Warning BC42106 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

End Class
