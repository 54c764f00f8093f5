' These classes are the shapes Newtonsoft fills from B2 JSON replies, covering authorization, the
' bucket list, the upload URL and error bodies. Property names match the JSON keys except where
' JsonProperty renames them.
Namespace json
Public Class JSON_BackBlazeAuthorizeAccount
    Public Property accountId As String
    Public Property apiUrl As String
    Public Property authorizationToken As String
End Class

Public Class JSON_BackBlazeListBuckets
    ''' <summary>
    ''' The JSON "buckets" array is mapped onto BucketsList.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("buckets")>
    Public Property BucketsList As List(Of JSON_BucketMetadata)
End Class

Public Class JSON_BackBlazeGetUploadUrl
    Public Property bucketId As String
    Public Property uploadUrl As String
    Public Property authorizationToken As String
End Class

Public Class JSON_BackBlazeError
    Public Property code As String
    ''' <summary>
    ''' The JSON "message" field lands in _ErrorMessage.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("message")>
    Public Property _ErrorMessage As String
    Public Property status As Integer
End Class

Public Class JSON_BucketMetadata
    Public Property bucketId As String
    Public Property bucketName As String
End Class
End Namespace
