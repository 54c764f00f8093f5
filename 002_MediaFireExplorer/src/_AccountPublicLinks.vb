' Exports, copies and unshares the entries of a grid whose rows carry a name and a URL, and
' manages a folder tree whose nodes hold folder IDs. The Excel and text exports both read the
' Col_Name and Col_Url cells row by row. Right-clicking the grid builds a fresh menu bound to the
' row under the pointer. The unshare button sets every grid row's file to private through the
' shared MainForm.mdfr client. In the tree, MouseDown selects the node under a right-click, and
' the copy-link handler then reads that selected node's ID.
Imports MediafireSDK
Imports MediafireSDK.utilitiez

Public Class _AccountPublicLinks
    Public Property TheMoreCursor As String
    ''' <summary>
    ''' Holds the most recent grid menu so the next right-click can dispose it before building a
    ''' replacement.
    ''' </summary>
    Private LastContextMenu As ColoredContextMenuStrip
    Private Async Sub _GetAccountSharedLinks_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub
    Private Async Sub DataGridView1_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellClick

    End Sub
    Private Sub B_ExportToExecl_Click(sender As Object, e As EventArgs) Handles B_ExportToExecl.Click
        ProgressIndicator1.Start()
        Dim oSFD As New DeQma.FileFolderDialogs.VistaSaveFileDialog
        oSFD.Filter = "Excel 2007+|*.xlsx"
        oSFD.Title = "Save Excel File"
        oSFD.AddExtension = True
        oSFD.FilterIndex = 0
        oSFD.SupportMultiDottedExtensions = False
        oSFD.DefaultExt = ".xlsx"
        If oSFD.ShowDialog = DialogResult.OK AndAlso Not String.IsNullOrEmpty(oSFD.FileName) Then
            ' Each row becomes a two-element array of name then URL, which LoadFromArrays writes
            ' as one sheet row with two columns.
            Dim data = (From Row As DataGridViewRow In DataGridView1.Rows Select {CStr(Row.Cells("Col_Name").Value), CStr(Row.Cells("Col_Url").Value)}).ToList
            ' An existing file is deleted first, so ExcelPackage builds a new workbook instead of
            ' opening the old one and adding a second sheet with the same name.
            If System.IO.File.Exists(oSFD.FileName) Then System.IO.File.Delete(oSFD.FileName)
            Dim newFile As New System.IO.FileInfo(oSFD.FileName)
            Using xlPackage As New OfficeOpenXml.ExcelPackage(newFile)
                Dim worksheet = xlPackage.Workbook.Worksheets.Add("RemoteUrlUploadQueue_Sheet")
                worksheet.Cells.LoadFromArrays(data)
                xlPackage.Save()
            End Using
            ' Reports the count of exported rows, for example "5 items successfully exported" for
            ' a five-row grid.
            L_status.Text = String.Format("{0} items successfully exported", data.Count)
        End If
        ' Also runs when the dialog is cancelled, so the indicator started above is stopped on
        ' that path too.
        ProgressIndicator1.Stop()
    End Sub
    Private Sub B_ExportToTxt_Click(sender As Object, e As EventArgs) Handles B_ExportToTxt.Click
        Dim oSFD As New DeQma.FileFolderDialogs.VistaSaveFileDialog
        oSFD.Filter = "Text File (.txt) | *.txt"
        oSFD.Title = "Save Text File"
        oSFD.AddExtension = True
        If oSFD.ShowDialog = DialogResult.OK Then
            If Not String.IsNullOrEmpty(oSFD.FileName) Then
                Using sw As New System.IO.StreamWriter(oSFD.FileName)
                    Dim ItemsCount As Integer = 0
                    For Each ROW As DataGridViewRow In DataGridView1.Rows
                        ' Each row is written as "name,url", with both values passed through
                        ' CsvField.
                        sw.WriteLine("{0},{1}", FuncCore.CsvField(ROW.Cells("Col_Name").Value), FuncCore.CsvField(ROW.Cells("Col_Url").Value))
                        ItemsCount += 1
                        ' Refreshed after every row, so the last update reads as a full count,
                        ' such as 3/3.
                        L_status.Text = String.Format("{0}/{1} items successfully exported", ItemsCount, DataGridView1.Rows.Count)
                    Next
                End Using
            End If
        End If
    End Sub
    Private Sub DataGridView1_CellMouseMove(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseMove
        ' The hand cursor appears only over the unpublish column; every other cell gets the
        ' default cursor.
        If e.ColumnIndex = Col_UnPublic.Index Then
            DataGridView1.Cursor = Cursors.Hand
        Else
            DataGridView1.Cursor = Cursors.Default
        End If
    End Sub
    Private Sub DataGridView1_CellMouseLeave(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellMouseLeave
        DataGridView1.Cursor = Cursors.Default
    End Sub
    Private Sub DataGridView1_MouseClick(sender As Object, e As MouseEventArgs) Handles DataGridView1.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If DataGridView1.SelectedRows.Count > 0 Then
                ' Each right-click builds a new menu, so the previous one is disposed here rather
                ' than left to pile up.
                If LastContextMenu IsNot Nothing Then LastContextMenu.Dispose()
                Dim MyContextMenu As New ColoredContextMenuStrip
                LastContextMenu = MyContextMenu
                MyContextMenu.ShowImageMargin = False
                MyContextMenu.ThinklessColor = Color.FromArgb(21, 205, 114)
                MyContextMenu.TrackingColor = Color.FromArgb(99, 221, 161)

                Dim CopyUrl As New ToolStripMenuItem("Copy Output")
                CopyUrl.BackColor = Color.FromArgb(248, 250, 254)
                CopyUrl.ForeColor = Color.FromArgb(80, 142, 245)
                MyContextMenu.Items.Add(CopyUrl)
                ' HitTest returns -1 when the click is not over a row. In that case no handler is
                ' attached, and the menu still opens but its item does nothing.
                Dim ClickedRowIndex As Integer = DataGridView1.HitTest(e.X, e.Y).RowIndex
                If ClickedRowIndex >= 0 Then
                    ' The lambda captures ClickedRowIndex, so the copy uses the row under the
                    ' pointer even if the selection changes later.
                    AddHandler CopyUrl.Click, Sub()
                                                  Clipboard.SetText(DataGridView1.Rows(ClickedRowIndex).Cells("Col_Url").Value)
                                              End Sub
                End If
                MyContextMenu.Show(DataGridView1, New Point(e.X, e.Y))
            End If
        End If
    End Sub
    Private Sub B_Un_PublicShare_Click(sender As Object, e As EventArgs) Handles B_Un_PublicShare.Click
        ProgressIndicator1.Start()
        ' Each row is cast to DataGridViewShareRowEX to read its _ID. Every row is made private,
        ' not only the selected ones.
        For Each Row As DataGridViewShareRowEX In DataGridView1.Rows
            MainForm.mdfr.Share.ChangeFilePrivacy(Row._ID, PrivacyEnum.private)
        Next
        ProgressIndicator1.Stop()
    End Sub
    Private Async Sub VistaTreeView1_NodeMouseDoubleClick(sender As Object, e As TreeNodeMouseClickEventArgs) Handles VistaTreeView1.NodeMouseDoubleClick
    End Sub
    Public Function CreateFolderNode(foldContent As MediafireSDK.JSON.JSON_FolderMetadata) As DeQmaTechThemeBase.TreeView.VistaTreeView.VistaNode
        Dim Nod As New DeQmaTechThemeBase.TreeView.VistaTreeView.VistaNode
        Nod.Text = foldContent.name
        Nod._ID = foldContent.FolderID
        With Nod
            .PostTextShow = True
            ' Post text shows subfolder count over file count, for example "3/12" for 3 folders
            ' and 12 files.
            .PostText = String.Format("{0}/{1}", foldContent.total_folders, foldContent.total_files)
            .PostTextColor = Color.LightGray
        End With
        Return Nod
    End Function

    Private Sub VistaTreeView1_MouseDown(sender As Object, e As MouseEventArgs) Handles VistaTreeView1.MouseDown
        If VistaTreeView1.Nodes.Count > 0 Then
            If Not e.Button = Windows.Forms.MouseButtons.Right Then Return
            Dim Node As DeQmaTechThemeBase.TreeView.VistaTreeView.VistaNode = VistaTreeView1.GetNodeAt(e.X, e.Y)
            ' Runs before the null check, so a right-click on empty space clears the selection and
            ' opens no menu.
            VistaTreeView1.SelectedNode = Node
            If Node Is Nothing Then Return
            FolderContextMenuStrip1.Show(VistaTreeView1, New Point(e.X, e.Y))
        End If
    End Sub

    Private Sub BCM_CopyLink_Click(sender As Object, e As EventArgs) Handles BCM_CopyLink.Click
        ' Relies on the right-click in VistaTreeView1_MouseDown having selected a node before this
        ' menu item is clicked.
        Dim SelectedNode As DeQmaTechThemeBase.TreeView.VistaTreeView.VistaNode = VistaTreeView1.SelectedNode
        ' The link is built from the selected node's _ID, which CreateFolderNode set to the folder
        ' ID.
        Dim myURL As String = String.Format("https://www.mediafire.com/folder/{0}/folder", SelectedNode._ID)
        Clipboard.SetText(myURL)
    End Sub

End Class
