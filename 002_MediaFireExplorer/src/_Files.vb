' A dialog for choosing one file: the type list is filled from FilesFilterEnum, Start loads the
' root items into the tree, and OK stores the FileID of the first checked node in TheSelectedID
' and closes with DialogResult OK.
Imports MediafireSDK
Imports MediafireSDK.Utilitiez


Public Class _Files
    Public Property TheSelectedID As String
    Public Property ToGet As FilesFilterEnum = FilesFilterEnum.all
    Private Sub _Files_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TSCBox_Types.Items.AddRange(
           (From x As FilesFilterEnum In [Enum].GetValues(GetType(FilesFilterEnum))
            Select s = x.ToString()).ToArray
            )
        ' The enum value is used as a list index, so it picks the right entry only while the
        ' enum's values run 0, 1, 2 in order.
        TSCBox_Types.SelectedIndex = ToGet
    End Sub
    Private Async Sub B_Start_Click(sender As Object, e As EventArgs) Handles B_Start.Click
        LoadRootItems()
    End Sub
    Private Sub LoadMoreButton1_Click(sender As Object, e As EventArgs) Handles LoadMoreButton1.Click
    End Sub
    Private Sub B_OK_Click(sender As Object, e As EventArgs) Handles B_OK.Click
        If TreeviewFilesAdv1.CheckedNodes.Count.Equals(0) Then
            MsgBox("no files has been checked")
            Return
        End If
        ' If several nodes are checked, only the first is used.
        TheSelectedID = CType(TreeviewFilesAdv1.CheckedNodes(0), FilteredItemTreeNode).FMeta.FileID
        Me.DialogResult = DialogResult.OK
    End Sub
    Private Sub TreeviewFilesAdv1_AfterCheck(sender As Object, e As DevComponents.AdvTree.AdvTreeCellEventArgs) Handles TreeviewFilesAdv1.AfterCheck
        ' OK stays enabled while any node is checked.
        B_OK.Enabled = e.Cell.Checked OrElse TreeviewFilesAdv1.CheckedNodes.Count > 0
    End Sub
End Class
