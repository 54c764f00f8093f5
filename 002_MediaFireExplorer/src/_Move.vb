' Wraps MediaFire folder metadata in tree nodes, and on a double-click awaits Get_Folders for the
' clicked node before expanding it.
Imports DeQmaTechThemeBase
Imports DeQmaTechThemeBase.TreeView
Imports MediafireSDK
Public Class _Move

    Function MaKeSingleNode(itm As JSON.JSON_FolderMetadata) As VistaTreeView.VistaNode
        Dim tagNode As New VistaTreeView.VistaNode
        With tagNode
            .Text = itm.name
            ' Tag carries the folder ID rather than the display name.
            .Tag = itm.FolderID
            .ImageIndex = 1
        End With
        Return tagNode
    End Function
    Private Async Sub VistaTreeView1_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles VistaTreeView1.MouseDoubleClick
        Dim node As VistaTreeView.VistaNode = VistaTreeView1.GetNodeAt(e.Location)
        ' Clicks on empty space return no node.
        If node Is Nothing Then Exit Sub
        Await Get_Folders(node, False)
        ' Runs only after Get_Folders finishes.
        node.Expand()
    End Sub
End Class
