' Lists the recycle bin in a grid one chunk at a time, and lets the user delete single entries for
' good or empty the whole bin. Every load goes through LoadRecycleBin, which reads the shared
' StartPage, asks for files or folders according to the toggle, fills the grid, and moves
' StartPage on when the service reports more chunks. That is why the More button only reloads, and
' why the toggle resets StartPage to 1 before it loads.
Imports MediafireSDK
Imports MediafireSDK.JSON
Imports System.Threading.Tasks


Public Class _RecycleBin
    Public HasMore As Boolean
    Public StartPage As Integer = 1

    ''' <summary>
    ''' Runs when the form opens and loads the chunk at StartPage (the service counts chunks from 1).
    ''' </summary>
    Private Async Sub F_RecycleBin_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Await LoadRecycleBin()
    End Sub

    Private Async Function LoadRecycleBin() As Task
        ProgressIndicator1.Start()
        ' The grid is cleared first, so each chunk replaces the rows of the previous one instead
        ' of being added below them.
        DataGridView1.Rows.Clear()
        Dim t As JSON_ListRecycleBin
        Try
            Dim ffe As utilitiez.FilesFoldersEnum

            ' The switch reads "Files" when on and "Folders" when off.
            If Toggle_FileFolder.Checked Then
                ffe = MediafireSDK.utilitiez.FilesFoldersEnum.files
            Else
                ffe = MediafireSDK.utilitiez.FilesFoldersEnum.folders
            End If

            ' Only one of the two calls is made: the one picked by the toggle, at chunk StartPage.
            t = Await If(ffe = MediafireSDK.utilitiez.FilesFoldersEnum.folders, MainForm.mdfr.RecycleBin.ListFolders(False, StartPage), MainForm.mdfr.RecycleBin.ListFiles(False, StartPage))

            ' Any value other than exactly "yes" counts as no more chunks. For example, with
            ' StartPage at 1 and "yes", StartPage becomes 2, so the next More click asks for chunk
            ' 2.
            HasMore = (t.response.more_chunks = "yes")
            If t.response.more_chunks = "yes" Then
                StartPage += 1
            End If

            B_loadMore.Enabled = HasMore

            ' The rows are built from the kind the response reports, not from the toggle.
            If t.response.FilesOrFolders = utilitiez.FilesFoldersEnum.files Then
                For Each Fil In t.response.FilesList
                    ' The values follow the grid's column order: name, readable size, type, delete
                    ' label, and the ID that the delete handler reads.
                    DataGridView1.Rows.Add(Fil.name, FuncCore.ConvSize(Fil.size), "File", Col_PermanentlyDelete.Text, Fil.FileID)
                Next
            ElseIf t.response.FilesOrFolders = utilitiez.FilesFoldersEnum.folders Then
                For Each Fol In t.response.FoldersList
                    DataGridView1.Rows.Add(Fol.name, FuncCore.ConvSize(Fol.total_size), "Folder", Col_PermanentlyDelete.Text, Fol.FolderID)
                Next
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
            ProgressIndicator1.Stop()
        End Try
        ProgressIndicator1.Stop()
    End Function

    ''' <summary>More shows the next chunk, which LoadRecycleBin has already counted on.</summary>
    Private Async Sub B_loadMore_Click(sender As Object, e As EventArgs) Handles B_loadMore.Click
        Await LoadRecycleBin()
    End Sub

    ''' <summary>A click turns the switch over (files/folders); the list starts again from its first chunk.</summary>
    Private Async Sub Toggle_FileFolder_Click(sender As Object, e As EventArgs) Handles Toggle_FileFolder.Click
        StartPage = 1
        Await LoadRecycleBin()
    End Sub

    Private Async Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
        Dim Row As DataGridViewRow = DataGridView1.Rows(e.RowIndex)
        ' Only clicks in the delete column do anything.
        If e.ColumnIndex = DataGridView1.Columns("Col_PermanentlyDelete").Index Then
            ProgressIndicator1.Start()
            Try
                If Row.Cells("Col_Type").Value = "File" Then
                    Dim j As Boolean = Await MainForm.mdfr.Data.File(Row.Cells("Col_ID").Value).Delete()
                    ' Once the file is deleted, its ID cell is overwritten with the success status
                    ' value.
                    If j Then Row.Cells("Col_ID").Value = utilitiez.StatusJSONEnum.success
                ElseIf Row.Cells("Col_Type").Value = "Folder" Then
                    ' The folder call returns no flag, so success is marked as soon as the await
                    ' finishes without an exception.
                    Await MainForm.mdfr.Data.Folder(Row.Cells("Col_ID").Value).Delete()
                    Row.Cells("Col_ID").Value = utilitiez.StatusJSONEnum.success
                End If
            Catch ex As MediafireSDK.MediafireException
                MainForm.ThrowError(ex.Message)
            End Try
            ProgressIndicator1.Stop()
        End If
    End Sub


    Private Async Sub B_emptyRecyclebin_Click(sender As Object, e As EventArgs) Handles B_emptyRecyclebin.Click
        ProgressIndicator1.Start()
        Dim rsp As Boolean = Await MainForm.mdfr.RecycleBin.Empty()
        If rsp Then
            ' Setting OK closes the form when it was shown as a dialog.
            Me.DialogResult = DialogResult.OK
        End If
        ProgressIndicator1.Stop()
    End Sub

End Class
