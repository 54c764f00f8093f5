' Lists the saved MediaFire logins from the login store in a grid. The user can pick one by
' clicking the Col_ok column, which sets LoginNode and closes the dialog with OK. A right-click
' menu copies or deletes the chosen login. On closing, each row's default mark is written back to
' the store. Every handler after Load finds its record through the key held in the hidden ID
' column.
Imports CloudsLoginAPI
Public Class _LoginsHistory
    Public Property LoginNode As CloudsLoginAPI.Model.MediaFire
    Private Sub _LoginsHistory_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = MainForm.Icon

        Dim d_title As New DragControl
        d_title.TargetControl = P_TITLE
        d_title.MaximiseOnDoubleClick = False

        Dim s_title As New DragControl
        s_title.TargetControl = L_apptitle
        s_title.MaximiseOnDoubleClick = False

        ' When the store returns Nothing or an empty list, no rows are added and the ID column is
        ' left visible.
        Dim alllogins As List(Of CloudsLoginAPI.Model.MediaFire) =
            ReadOnlySettings.CLoginAPI.Select.Collection.MediaFire()
        If Not (alllogins Is Nothing OrElse alllogins.Count.Equals(0)) Then
            For Each mf As CloudsLoginAPI.Model.MediaFire In alllogins
                ' Values are added by position, so their order must match the grid's column order:
                ' ID, default mark, username, password, used date.
                Me.DataGridView1.Rows.Add(
                    mf._id,
                    mf._TheDefaultMark,
                    mf.Username,
                    mf.Password,
                    mf._UsedDate)
            Next
            ID.Visible = False

        End If
    End Sub
    Private Sub DataGridView1_CellMouseMove(sender As Object, e As DataGridViewCellMouseEventArgs) _
        Handles DataGridView1.CellMouseMove
        ' Only the clickable column shows a hand cursor.
        If e.ColumnIndex = Col_ok.Index Then
            DataGridView1.Cursor = Cursors.Hand
        Else
            DataGridView1.Cursor = Cursors.Default
        End If
    End Sub
    Private Sub DataGridView1_CellMouseLeave(sender As Object, e As DataGridViewCellEventArgs) _
        Handles DataGridView1.CellMouseLeave
        DataGridView1.Cursor = Cursors.Default
    End Sub
    Private Sub DataGridView1_CellClick(sender As Object, e As DataGridViewCellEventArgs) _
        Handles DataGridView1.CellClick
        ' A row index of -1 is the header row, which holds no record to select.
        If e.RowIndex = -1 Then Exit Sub
        If DataGridView1.Rows.Count <= 0 Then Exit Sub

        Dim row As DataGridViewRow = DataGridView1.Rows(e.RowIndex)
        Select Case e.ColumnIndex
            ' Only the Col_ok column acts. It re-fetches the full record by its ID, and setting
            ' DialogResult closes the modal dialog, so LoginNode stays Nothing unless this branch
            ' runs.
            Case DataGridView1.Columns("Col_ok").Index
                LoginNode = _
                    ReadOnlySettings.CLoginAPI.Select.ByID.MediaFire(
                        CInt(row.Cells("ID").Value))
                DialogResult = Windows.Forms.DialogResult.OK
        End Select
    End Sub
    Private Sub DataGridView1_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) _
        Handles DataGridView1.CellMouseDown
        If DataGridView1.Rows.Count > 0 Then
            If e.Button = Windows.Forms.MouseButtons.Right Then
                Dim Index As Integer = e.RowIndex
                ' Right-clicking a data row selects only that row, and the context menu is
                ' attached only then, so right-clicking the header shows no menu.
                If e.RowIndex <> -1 Then
                    DataGridView1.ClearSelection()
                    DataGridView1.Rows(Index).Selected = True

                    DataGridView1.ContextMenuStrip = MbContextMenuStrip1
                End If
            End If
        End If
    End Sub
    Private Sub CopyAccessToken_TSMI_Click(sender As Object, e As EventArgs) _
        Handles CopyAccessToken_TSMI.Click
        Dim cr As DataGridViewRow = DataGridView1.CurrentRow
        If cr Is Nothing Then Exit Sub

        ' The username and password are joined on two lines, in that order.
        Dim text As String = cr.Cells("Col_email").Value +
                    Environment.NewLine +
                    cr.Cells("Col_pass").Value
        Clipboard.SetText(text)
    End Sub
    Private Sub _LoginsHistory_FormClosing(sender As Object, e As FormClosingEventArgs) _
        Handles Me.FormClosing
        If DataGridView1.Rows.Count = 0 Then Exit Sub

        ' Each row is looked up again by its ID, and the colRadioButton cell replaces its default
        ' mark before the update. This makes one store read and one write per row.
        For Each row As DataGridViewRow In DataGridView1.Rows
            Dim mf As CloudsLoginAPI.Model.MediaFire = _
                ReadOnlySettings.CLoginAPI.Select.ByID.MediaFire(CInt(row.Cells("ID").Value))
            mf._TheDefaultMark = CStr(row.Cells("colRadioButton").Value)
            ReadOnlySettings.CLoginAPI.Update.MediaFire(mf)
        Next

    End Sub
    Private Sub DeleteLoginDetails_TSMI_Click(sender As Object, e As EventArgs) _
        Handles DeleteLoginDetails_TSMI.Click
        If DataGridView1.CurrentRow Is Nothing Then Exit Sub

        Dim yes As Boolean = MessageBox.Show(
            "Are you sure about deleting this access token?",
            "Deleting",
            MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes
        If yes Then
            Dim r As Boolean = _
                ReadOnlySettings.CLoginAPI.Delete.MediaFire(CInt(DataGridView1.CurrentRow.Cells("ID").Value))
            ' The grid row is removed only when the store reports a successful delete, which keeps
            ' the grid and the store in step.
            If Not r Then
                MsgBox("Delete failed")
            Else
                DataGridView1.Rows.Remove(DataGridView1.CurrentRow)
                MsgBox("Deleted successfully")
            End If

        End If
    End Sub
End Class
