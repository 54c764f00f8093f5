' A form that lists log entries stored in the LiteDB file Settings\Log.db, collection "Logs", in a
' grid, one DataGridViewLogRow per record. On load it fills the sort and filter combo boxes with
' enum names and shows every record. The sort button and the filter combo each reopen the
' database, clear the grid and rebuild it. A progress indicator runs around each reload.
Imports LiteDB

Public Class _Logging
    Private Sub _Logging_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = MainForm.Icon

        Dim _Dra As New DragControl With {
        .TargetControl = P_TITLE,
        .MaximiseOnDoubleClick = False}

        Dim _Dra2 As New DragControl With {
        .TargetControl = L_apptitle,
        .MaximiseOnDoubleClick = False}

        ' Items are enum names in GetValues order, so a combo's SelectedIndex equals the enum
        ' value only when the values run 0, 1, 2 without gaps; the filter and sort handlers rely
        ' on that index.
        CmB_SortBy.Items.AddRange([Enum].GetValues(GetType(FuncCore.SortBYEnum)).Cast(Of FuncCore.SortBYEnum).Select(Function(x) [Enum].GetName(GetType(FuncCore.SortBYEnum), x)).ToArray)
        CmB_SortAZ.Items.AddRange([Enum].GetValues(GetType(FuncCore.SortAZEnum)).Cast(Of FuncCore.SortAZEnum).Select(Function(x) [Enum].GetName(GetType(FuncCore.SortAZEnum), x)).ToArray)
        CmB_Filter.Items.AddRange([Enum].GetValues(GetType(LoggingTable.LoggingEnum)).Cast(Of LoggingTable.LoggingEnum).Select(Function(x) [Enum].GetName(GetType(LoggingTable.LoggingEnum), x)).ToArray)

        ProgressIndicator1.Start()

        ' The database is opened per handler and disposed at End Using, so no connection stays
        ' open between clicks.
        Using _Db As New LiteDatabase(Application.StartupPath & "\Settings\Log.db")
            Dim _Col As LiteCollection(Of LoggingTable) = _Db.GetCollection(Of LoggingTable)("Logs")

            Dim _Res As IEnumerable(Of LoggingTable) = _Col.FindAll()
            For Each _Item As LoggingTable In _Res
                DataGridView1.Rows.Add(New DataGridViewLogRow(_Item))
            Next
        End Using

        ProgressIndicator1.Stop()
    End Sub


    Private Sub TSB_Sort_Click(sender As Object, e As EventArgs) Handles TSB_Sort.Click
        ProgressIndicator1.Start()
        ' Clearing first keeps each reload from appending duplicates to the rows already shown.
        DataGridView1.Rows.Clear()

        Using _Db As New LiteDatabase(Application.StartupPath & "\Settings\Log.db")
            Dim _Col As LiteCollection(Of LoggingTable) = _Db.GetCollection(Of LoggingTable)("Logs")
            ' Records start newest-first by _id before SortingDatabase gets them; an unselected
            ' combo passes -1.
            Dim _Res As List(Of LoggingTable) = _Col.FindAll().OrderByDescending(Function(f) f._id).ToList

            _Res = FuncCore.SortingDatabase(_Res, CmB_SortBy.SelectedIndex, CmB_SortAZ.SelectedIndex)

            For Each _Item As LoggingTable In _Res
                DataGridView1.Rows.Add(New DataGridViewLogRow(_Item))
            Next
        End Using

        ProgressIndicator1.Stop()
    End Sub

    Private Sub CmB_Filter_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmB_Filter.SelectedIndexChanged
        ProgressIndicator1.Start()
        DataGridView1.Rows.Clear()

        Using _Db As New LiteDatabase(Application.StartupPath & "\Settings\Log.db")
            Dim _Col As LiteCollection(Of LoggingTable) = _Db.GetCollection(Of LoggingTable)("Logs")
            Dim _Res As IEnumerable(Of LoggingTable) = _Col.FindAll()

            For Each _Item As LoggingTable In _Res
                ' Only records whose Task number equals the chosen filter position are shown, for
                ' example position 2 keeps Task = 2.
                If _Item.Task = CmB_Filter.SelectedIndex Then
                    DataGridView1.Rows.Add(New DataGridViewLogRow(_Item))
                End If
            Next
        End Using

        ProgressIndicator1.Stop()
    End Sub
End Class
