Imports DeQmaTechThemeBase
Imports DeQmaTechThemeBase.TreeView
Imports MediafireSDK
Public Class _Move

    Private Async Sub _Move_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim RootNode As VistaTreeView.VistaNode = MaKeSingleNode(main.ROOT)
        VistaTreeView1.Nodes.Add(RootNode)
        ' 0 converts to False, so only the root's direct child folders load here; deeper levels
        ' load on double-click.
        Await Get_Folders(RootNode, 0)
        RootNode.Expand()
    End Sub

    Friend Async Function Get_Folders(RootNode As VistaTreeView.VistaNode, _LOop As Boolean) As Task
        Dim main_FLD = Await main.GetFiles(RootNode.Tag,
                                   My.Resources.folder_up_48px,
                                   My.Resources.folder_up_48px)
        ' When nothing comes back, the node keeps its existing children.
        If main_FLD IsNot Nothing Then
            ' Clearing first keeps a repeated double-click from adding the same children twice.
            RootNode.Nodes.Clear()
            For Each itm As MediafireSDK.JSON.JSON_FolderMetadata In main_FLD.Folders
                RootNode.Nodes.Add(MaKeSingleNode(itm))
            Next
            If _LOop Then
                For Each Fld_node As VistaTreeView.VistaNode In RootNode.Nodes
                    Await Get_Folders(Fld_node, 0)
                Next
            End If
        End If
    End Function
    Function MaKeSingleNode(itm As JSON.JSON_FolderMetadata) As VistaTreeView.VistaNode
        Dim tagNode As New VistaTreeView.VistaNode
        With tagNode
            .Text = itm.name
            ' Get_Folders reads this folder ID back from Tag to fetch the node's children.
            .Tag = itm.FolderID
            .ImageIndex = 1
        End With
        Return tagNode
    End Function
    Private Async Sub VistaTreeView1_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles VistaTreeView1.MouseDoubleClick
        Dim node As VistaTreeView.VistaNode = VistaTreeView1.GetNodeAt(e.Location)
        ' Double-clicking empty space gives no node.
        If node Is Nothing Then Exit Sub
        Await Get_Folders(node, 0)
        node.Expand()
    End Sub
End Class
