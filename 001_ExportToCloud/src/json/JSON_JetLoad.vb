' Declares Newtonsoft.Json reply classes in which the msg key fills _ErrorMessage. The upload URL
' is built from separate hostname and path fields.
Imports Newtonsoft.Json

Namespace json

    Public Class JSON_JetLoadGetUploadUrl
        <JsonProperty("msg")>
        Public Property _ErrorMessage As String
        Public Property hostname As String
        Public Property path As String
        Public Property upload_id As JetLoadUpload_Id
        Public Property status As Integer

        Public ReadOnly Property UploadUrl As String
            Get
                ' Plain concatenation with no separator added, so hostname "a" and path "/b" give
                ' "a/b", while path "b" would give "ab".
                Return hostname & path
            End Get
        End Property
    End Class

    Public Class JetLoadUpload_Id
        Public Property user_id As String
    End Class

    Public Class JSON_JetLoadRemoteUpload
        <JsonProperty("msg")>
        Public Property _ErrorMessage As String
        ''' <summary>
        ''' The JSON key id is read into JobID.
        ''' </summary>
        <JsonProperty("id")>
        Public Property JobID As String
        Public Property status As Integer
    End Class

End Namespace
