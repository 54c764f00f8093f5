''' <summary>
''' Members the code uses and no file held, written from their callers.
''' </summary>
Partial Public Class FuncCore
    ''' <summary>
    ''' Kind of an item: a folder or a file.
    ''' </summary>
    Public Enum KindEnum
        Dir
        File
    End Enum
End Class

Partial Public Class MainForm
    ''' <summary>
    ''' Shows the progress of a file's transfer in the upload row, or in the download row for a download.
    ''' </summary>
    Private Sub ReportProgress(ReportClass As MediafireSDK.ReportStatus, Optional Download As Boolean = False)
        Dim Bar = If(Download, ISProgressPar_Download, ISProgressPar_Upload)
        Dim Lbl = If(Download, lbl_DownloadStatus, lbl_UploadStatus)
        Bar.Value = ReportClass.ProgressPercentage
        Lbl.Text = $"{ConvSize(ReportClass.BytesTransferred)}/{ConvSize(ReportClass.TotalBytes)} ({ReportClass.ProgressPercentage}%)"
    End Sub

    ''' <summary>
    ''' Shows the progress of an export to another cloud in the status label.
    ''' </summary>
    Private Sub ReportIndexProgress(ReportClass As ExportToCloud.ReportStatus)
        L_status.Text = $"Exporting... {ReportClass.ProgressPercentage}% {ReportClass.TextStatus}"
    End Sub
End Class

Partial Public Class _AccountSummary
    ''' <summary>
    ''' A bar showing Used of Total, red when the account is over its quota.
    ''' </summary>
    Public Function CreateSegmentProgressBar(Used As Object, Total As Object, OverQuota As Object) As Control
        Dim UsedVal = Val(Used), TotalVal = Val(Total)
        Dim bar As New SegmentProgressBar With {.MinimumValue = 0, .MaximumValue = 100, .ShowPercent = True,
            .Value = If(TotalVal > 0, CInt(Math.Min(100, UsedVal * 100 / TotalVal)), 0),
            .ToolTip = $"{ConvSize(UsedVal)} / {ConvSize(TotalVal)}"}
        If CBool(Val(OverQuota)) OrElse String.Equals(CStr(OverQuota), "yes", StringComparison.OrdinalIgnoreCase) Then bar.PrimaryColor = Color.Red
        Return bar
    End Function
End Class

Partial Public Class UploadItem
    ''' <summary>
    ''' The local path of the file this item uploads.
    ''' </summary>
    Public ReadOnly Property FilePath_GP As String
        Get
            Return _LocalFilePath
        End Get
    End Property
End Class

''' <summary>
''' A row of the public links grid, built from a file entry: name, size, type, link and the
''' un-publish image; _ID keeps the file key.
''' </summary>
Public Class DataGridViewShareRowEX
    Inherits DataGridViewRow
    Public Property _ID As String

    Public Sub New()
    End Sub

    Public Sub New(Item As MediafireSDK.JSON.JSON_FileMetadata)
        _ID = Item.FileID
        Cells.Add(New DataGridViewTextBoxCell With {.Value = Item.name})
        Cells.Add(New DataGridViewTextBoxCell With {.Value = ConvSize(Item.size)})
        Cells.Add(New DataGridViewTextBoxCell With {.Value = Item.filetype.ToString})
        Cells.Add(New DataGridViewTextBoxCell With {.Value = If(Item.links IsNot Nothing, Item.links.normal_download, String.Empty)})
        Cells.Add(New DataGridViewImageCell With {.Value = My.Resources.deletelink_16})
    End Sub
End Class

Partial Module ReadOnlySettings
    ''' <summary>
    ''' Writes the options row back to Settings\mediafireDB.db; True when the row was found and updated.
    ''' </summary>
    Friend Function Update_OptionsTable(Options As OptionsTable) As Task(Of Boolean)
        Using db = New LiteDB.LiteDatabase(Application.StartupPath + "\Settings\mediafireDB.db")
            Return Task.FromResult(db.GetCollection(Of OptionsTable)("Options").Update(Options))
        End Using
    End Function
End Module
