''' <summary>
''' Holds one progress report, with percentage and byte counts kept as text, plus a completion flag.
''' </summary>
Public Class ReportStatus
    Public Property ProgressPercentage As String
    Public Property BytesTransferred As String
    Public Property TotalBytes As String
    Public Property TextStatus As String
    Public Property Finished As Boolean
End Class
