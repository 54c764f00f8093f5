' Holds one progress snapshot, with all values as strings, built during DownloadFileAsStream.
#Region "Custom Object"
Public Class ReportStatus
    Public Property ProgressPercentage() As String
    Public Property TotalBytes() As String
    Public Property BytesTransferred() As String
    Public Property TextStatus() As String
End Class
#End Region
