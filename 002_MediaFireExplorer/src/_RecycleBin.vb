' Windows form for browsing and emptying the MediaFire recycle bin, delegating all remote work to
' _Recycle. The Show button, or a click on the progress indicator, loads recycled folders or files
' according to the toggle. A click in the delete column permanently deletes the selected row's
' item, and a separate button purges the whole bin.
Imports System.IO
Imports MediafireSDK.Responses.Folders

Public Class _RecycleBin

    Public Property HasMore As Boolean
    Public Property StartPage As Integer = 1

    'Show Button Gets Clicked, list the recycled files or folders
    Private Async Sub B_Show_Clicked(sender As Object, e As EventArgs) Handles ProgressIndicator1.Click, B_Show.Click

        ProgressIndicator1.Visible = True
        ProgressIndicator1.Percentage = 0

        ProgressIndicator1.Percentage = 20

        ' A true toggle lists folders and a false toggle lists files.
        If Toggle_FileFolder.Value = True Then
            Await _Recycle.Get_Recycled_Folders()
        Else
            Await _Recycle.Get_Recycled_Files()
        End If

        ' Hidden only after the awaited fetch completes.
        ProgressIndicator1.Visible = False

    End Sub

    'Deletes a single file from Mediafire
    Private Async Sub DataGridView1_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellClick

        Select Case e.RowIndex
            ' The header row reports index -1, so it is ignored.
            Case -1 'invalid row
                Exit Sub
            Case Else
                Select Case True
                    ' Reordering columns breaks the ID lookup.
                    Case e.ColumnIndex = Col_PermanentlyDelete.Index 'last column of the grid was clicked, delete
                        ' Acts only in edit mode and reads the ID from the fourth cell of the
                        ' first selected row, not the clicked row.
                        If sender.IsCurrentCellInEditMode Then Await _Recycle.Delete_File_Permanently(DataGridView1.SelectedRows.Item(0).Cells(3).Value)
                End Select
        End Select

    End Sub

    Private Sub DataGridView1_CellMouseMove(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseMove
        ' The hand cursor marks only the delete column.
        If e.ColumnIndex = Col_PermanentlyDelete.Index Then
            DataGridView1.Cursor = Cursors.Hand
        Else
            DataGridView1.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub DataGridView1_CellMouseLeave(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellMouseLeave
        DataGridView1.Cursor = Cursors.Default
    End Sub

    'Empty entire Recycle bin
    Private Async Sub B_EmptyRecycle_Click(sender As Object, e As EventArgs) Handles B_EmptyRecycle.Click
        Await _Recycle.Purge_Recycle_Bin()
    End Sub

End Class
