''' <summary>
''' Holds one upload's local file path, destination path and status text.
''' </summary>
Public Class UploadItem

    Public Property _LocalFilePath As String
    Public Property _UploadToPath As String
    Public Property _UpStatu As String

End Class
