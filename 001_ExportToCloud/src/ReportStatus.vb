''' <summary>
''' Upload progress sent through IProgress; the counts and the percentage are held as strings.
''' </summary>
Public Class ReportStatus

    Property ProgressPercentage As String

    Property BytesTransferred As String
    Property TotalBytes As String


    Property TextStatus As String

    Property Success As Boolean
    Property OperationStatus
End Class
