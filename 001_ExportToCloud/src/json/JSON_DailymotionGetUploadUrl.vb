' This is the reply shape for a Dailymotion upload-URL request, with an optional "error" object
' beside upload_url.
Namespace json

Public Class JSON_DailymotionGetUploadUrl
    <Newtonsoft.Json.JsonProperty("error")>
    Public Property _error As Dailymotion_Error
    ''' <summary>
    ''' Both getters dereference _error, so read them only when the reply carried an error.
    ''' </summary>
    Public ReadOnly Property _ErrorMessage As String
        Get
            Return _error.message
        End Get
    End Property
    Public ReadOnly Property _ERRORCODE As Integer
        Get
            Return _error.code
        End Get
    End Property
    Public Property upload_url As String
End Class

End Namespace
