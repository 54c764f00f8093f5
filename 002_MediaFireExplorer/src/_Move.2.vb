' Folder picker that fills a tree with MediaFire folders on demand. Each node's Tag holds a folder
' ID. Get_Folders lists the subfolders of that ID and adds them as child nodes. Loading starts at
' the account root and reloads a node's children whenever it is selected. The progress indicator
' is shown only while a request is pending.
Imports MediafireSDK
Partial Public Class _Move
    Inherits System.Windows.Forms.Form

    Private Async Sub _Move_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim dragControl As New DragControl
        dragControl.TargetControl = Me.P_TITLE
        dragControl.MaximiseOnDoubleClick = False


        ProgressIndicator1.Stop()
        ProgressIndicator1.Visible = False

        Me.VistaTreeView1.ImageList = MainForm.TreeListView1.ImageList


        Dim homeNode As New DeQmaTechThemeBase.TreeView.VistaTreeView.VistaNode
        homeNode.Text = "Home"
        ' The root's Tag is GrandRoot's ID, so the first listing returns the top-level folders.
        homeNode.Tag = MainForm.GrandRoot._ID
        Me.VistaTreeView1.Nodes.Add(homeNode)
        ProgressIndicator1.Visible = True
        ProgressIndicator1.Start()
        Await Me.Get_Folders(homeNode, False)
        ProgressIndicator1.Stop()
        ProgressIndicator1.Visible = False

    End Sub

    Private Async Sub VistaTreeView1_AfterSelect(sender As Object, e As TreeViewEventArgs)
        If VistaTreeView1.SelectedNode.IsSelected = True Then
            Dim var_SelectedNode As DeQmaTechThemeBase.TreeView.VistaTreeView.VistaNode = DirectCast(VistaTreeView1.SelectedNode, DeQmaTechThemeBase.TreeView.VistaTreeView.VistaNode)

            ProgressIndicator1.Visible = True
            ProgressIndicator1.Start()

            ' Old children are cleared before reloading so that repeated selection does not add
            ' duplicates.
            var_SelectedNode.Nodes.Clear()
            Await Me.Get_Folders(var_SelectedNode, False)
            ProgressIndicator1.Stop()
            ProgressIndicator1.Visible = False

            If var_SelectedNode.IsExpanded Then
                var_SelectedNode.Collapse()
                var_SelectedNode.Expand()
            Else
                var_SelectedNode.Collapse()
                var_SelectedNode.Expand()
            End If

        End If
    End Sub

    Public Async Function Get_Folders(ByVal FolderNode As DeQmaTechThemeBase.TreeView.VistaTreeView.VistaNode, ByVal Recursive As Boolean) As Task
        Try
            ' Subfolders are requested sorted by name in ascending order. A node with no Tag would
            ' pass Nothing as the folder ID.
            Dim nodeList = Await MainForm.mdfr.Data.Folder(FolderNode.Tag).ListFolders(Nothing, MediafireSDK.utilitiez.FoldersOrderByEnum.name, MediafireSDK.utilitiez.SortEnum.asc, 1000, 1)

            For Each f In nodeList.response.folder_content.FoldersList
                Dim nod = MaKeSingleNode(f)
                FolderNode.Nodes.Add(nod)
                nod.ImageIndex = 1
                ' With Recursive set, the whole subtree is loaded depth-first, one request at a
                ' time.
                If Recursive Then
                    Await Me.Get_Folders(nod, True)
                End If
            Next

        Catch ex As MediafireException
            MsgBox(ex.Message)
        End Try

        ' The node is expanded even after an error.
        FolderNode.Expand()

    End Function


End Class
