''' <summary>
''' A DataGridView row built from one LoggingTable record: the constructor fills five display cells,
''' choosing the task's icon through GetImage, and also keeps the record's values in properties so
''' code can read them back from the row instead of from its cells.
''' </summary>
Public Class DataGridViewLogRow
    Inherits DataGridViewRow

    Public Property _ID As Int32
    Public Property _Task As LoggingTable.LoggingEnum
    Public Property _Description As String
    Public Property _Date As String
    Public Property _Note As String

    Public Sub New(ByVal Record As LoggingTable)
        'Add log fields
        Me.Cells.Add(New DataGridViewTextBoxCell With {.Value = Record._id})
        Me.Cells.Add(New DataGridViewImageCell With {.Value = GetImage(Record.Task)})
        Me.Cells.Add(New DataGridViewTextBoxCell With {.Value = Record.Description})
        Me.Cells.Add(New DataGridViewTextBoxCell With {.Value = Record.Note})
        Me.Cells.Add(New DataGridViewTextBoxCell With {.Value = Record.TaskDate})

        ' These keep the raw values, so callers get the task as an enum where the cell holds only
        ' its image.
        _ID = Record._id
        _Task = Record.Task
        _Description = Record.Description
        _Note = Record.Note
        _Date = Record.TaskDate

    End Sub

    Public Function GetImage(tsk As LoggingTable.LoggingEnum) As Image

        Select Case tsk

            Case LoggingTable.LoggingEnum.Copy
                Return My.Resources.log_copy_16
            Case LoggingTable.LoggingEnum.Create
                ' Create uses the folder icon, not a log_ icon.
                Return My.Resources.folder_16
            Case LoggingTable.LoggingEnum.Delete
                Return My.Resources.log_delete_16
            Case LoggingTable.LoggingEnum.Download
                Return My.Resources.log_download_16
            Case LoggingTable.LoggingEnum.Move
                Return My.Resources.log_move_16
            Case LoggingTable.LoggingEnum.Rename
                Return My.Resources.log_rename_16
            Case LoggingTable.LoggingEnum.Send
                Return My.Resources.log_send_16
            Case LoggingTable.LoggingEnum.Share
                Return My.Resources.log_share_16
            Case LoggingTable.LoggingEnum.Unshare
                Return My.Resources.log_unshare_16
            Case LoggingTable.LoggingEnum.Unknown
                Return My.Resources.log_unknown_16
            Case LoggingTable.LoggingEnum.Upload
                Return My.Resources.log_upload_16
            Case LoggingTable.LoggingEnum.Login
                Return My.Resources.log_login_16
        End Select
        ' Any task value not listed above ends here, leaving the image cell empty.
        Return Nothing
    End Function
End Class
