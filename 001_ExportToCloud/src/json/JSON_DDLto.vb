' Maps ddl.to JSON replies to classes, renaming the "msg" and "result" fields and deriving file
' URLs from returned file codes.
Namespace json
Public Class JSON_DDLtoGetUploadUrl
    <Newtonsoft.Json.JsonProperty("msg")>
    Property _ErrorMessage As String

    Property status As Integer
    <Newtonsoft.Json.JsonProperty("result")>
    Property UploadUrl As String
End Class
Public Class JSON_DDLtoUpload
    Property file_code As String
    ''' <summary>
    ''' Nothing when file_code is empty; otherwise the service's base address followed by the code,
    ''' so code abc12 gives that address ending in /abc12.
    ''' </summary>
    ReadOnly Property FileUrl As String
        Get
            If String.IsNullOrEmpty(file_code) Then Return Nothing
            Return "https://ddl.to/" & file_code
        End Get
    End Property
    Property file_status As String
End Class
Public Class JSON_DDLtoRemoteUpload
    Property Success As Boolean

    Property status As Integer
    <Newtonsoft.Json.JsonProperty("msg")>
    Property _ErrorMessage As String

    Property result As JSON_RemoteUploadResult
End Class
Public Class JSON_RemoteUploadResult
    ''' <summary>
    ''' The remote-upload job identifier arrives in the "id" field.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("id")>
    Property JobID As String

    Property filecode As String
    ReadOnly Property FileUrl As String
        Get
            If String.IsNullOrEmpty(filecode) Then Return Nothing
            Return $"https://ddl.to/{filecode}"
        End Get
    End Property
End Class
End Namespace
