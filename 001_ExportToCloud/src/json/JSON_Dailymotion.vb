' Maps Dailymotion API replies, where a failure arrives as an "error" object with code, message,
' type and a reason, and successful calls carry ids, URLs or tokens. Several classes expose the
' nested message and code as read-only properties, so callers read them without walking the error
' object.
Namespace json
Public Class JSON_DailymotionError
    <Newtonsoft.Json.JsonProperty("error")>
    Property _error As Dailymotion_Error
End Class
Public Class Dailymotion_Error
    Property more_info As String
    Property code As Integer
    Property message As String
    Property type As String
    Property error_data As DailymotionError_Data
End Class
Public Class DailymotionError_Data
    Property reason As String
End Class

Public Class JSON_DailymotionCompleteUpload
    <Newtonsoft.Json.JsonProperty("error")>
    Property _error As Dailymotion_Error
    ''' <summary>
    ''' Reads the message from the deserialized "error" object, which is filled only when the reply
    ''' contained that field.
    ''' </summary>
    ReadOnly Property _ErrorMessage As String
        Get
            Return _error.message
        End Get
    End Property
    ReadOnly Property _ERRORCODE As Integer
        Get
            Return _error.code
        End Get
    End Property

    Property id As String
    ''' <summary>
    ''' Built from the video id, and Nothing when no id came back, as on an error reply.
    ''' </summary>
    ReadOnly Property Url As String
        Get
            If String.IsNullOrEmpty(id) Then Return Nothing
            Return "https://www.dailymotion.com/video/" & id
        End Get
    End Property

    Property Success As Boolean
End Class
Public Class JSON_DailymotionUploadLocalFile
    <Newtonsoft.Json.JsonProperty("error")>
    Property _error As Dailymotion_Error
    ReadOnly Property _ErrorMessage As String
        Get
            Return _error.message
        End Get
    End Property
    ReadOnly Property _ERRORCODE As Integer
        Get
            Return _error.code
        End Get
    End Property
    Property id As String
    Property url As String
End Class

''' <summary>
''' Unlike the other classes, "error" here is a plain string and the readable text comes from
''' "error_description", the shape of OAuth token errors.
''' </summary>
Public Class JSON_DailymotionGet_Token
    <Newtonsoft.Json.JsonProperty("error")>
    Property _error As String
    <Newtonsoft.Json.JsonProperty("error_description")>
    Property _ErrorMessage As String
    Property access_token As String
    Property refresh_token As String
End Class
Public Class JSON_ExchangingVerificationCodeForToken
    <Newtonsoft.Json.JsonProperty("error")>
    Property _error As Dailymotion_Error
    ReadOnly Property _ErrorMessage As String
        Get
            Return _error.message
        End Get
    End Property
    ReadOnly Property _ERRORCODE As Integer
        Get
            Return _error.code
        End Get
    End Property

    Property access_token As String
    Property refresh_token As String
End Class
End Namespace
