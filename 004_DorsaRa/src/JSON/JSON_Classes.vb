' Plain data holders for file records: a file ID with its share URL, and a file's numeric id with
' a list of per-site link entries.
Namespace JSON
#Region "JSON Classes"

    Public Class JSON_FileID
        Public Property FileID As String
        Public Property FileShareUrl As String
    End Class

    Public Class JSON_FileMetadataFile
        Property id As Integer
        ''' <summary>
        ''' Has no initializer, so it stays Nothing until assigned.
        ''' </summary>
        Property links As List(Of JSON_FileMetadataLink)
    End Class

    Public Class JSON_FileMetadataLink
        Property uploading As Integer
        Property site_id As Integer
        Property site As String
        Property link As String
    End Class
#End Region
End Namespace
