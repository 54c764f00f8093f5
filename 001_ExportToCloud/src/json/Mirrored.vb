' Maps mirrored.to replies, renaming the JSON status field to Success and the message object to
' Results, which carries the upload id, upload URLs, expiry, and size and mirror limits.
Imports Newtonsoft.Json
Namespace json

    Public Class JSON_MirroredGetUploadUrl
        <JsonProperty("status")>
        Public Property Success As Boolean
        <JsonProperty("message")>
        Public Property Results As JSON_MirroredGetUploadUrlMessage
    End Class
    Public Class JSON_MirroredGetUploadUrlMessage
        Public Property upload_id As String
        Public Property file_upload_url As String
        Public Property remote_upload_url As String
        Public Property upload_expiry As String
        Public Property max_filesize As Integer
        Public Property max_mirrors As Integer
        Public Property user_mirrors As Object
    End Class

End Namespace
