' Data shapes that Newtonsoft.Json fills from Allway server replies. Names without an attribute
' are matched to JSON keys by property name, case-insensitively by default.
Imports Newtonsoft.Json

Namespace json
    Public Class JSON_AllwayGetUploadRequest
        Public Property RESULT As String
        Public Property BASE64_POLICY As String
        Public Property MIME_TYPE As String
        Public Property OPERATION_ID As String

        Public Property POLICY As String
        Public Property KEY As String
    End Class

    Public Class JSON_AllwayError
        ''' <summary>
        ''' Maps the JSON key ERROR onto a property whose own name differs from it.
        ''' </summary>
        <JsonProperty("ERROR")>
        Public Property _ErrorMessage As String
    End Class

    Public Class JSON_AllwayLoginUser
        Public Property PROFILE As JSON_PROFILE
        <JsonProperty("USER_ID")>
        Public Property UID As String
        <JsonProperty("SESSION_ID")>
        Public Property SID As String
    End Class

    Public Class JSON_PROFILE
        Public Property AccessKey As String
    End Class
End Namespace
