Namespace json
''' <summary>
''' Holds the token reply; Newtonsoft maps the "error", "status" and "data" keys onto these
''' properties, and data is the nested object that carries the token.
''' </summary>
Public Class JSON_DepositfilesGetToken
    ''' <summary>
    ''' A null "error" in the reply leaves _ErrorMessage untouched.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("error", NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Property _ErrorMessage As String
    ''' <summary>
    ''' status is kept as text, and callers compare it against 200.
    ''' </summary>
    Property status As String
    Property data As JSON_DepositfilesGetTokenData
End Class
Public Class JSON_DepositfilesGetTokenData
    Property token As String
End Class
Public Class JSON_DepositfilesGetUploadUrl
    ''' <summary>
    ''' Without NullValueHandling.Ignore, a null "error" in the upload-URL reply sets _ErrorMessage
    ''' to Nothing.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("error")>
    Property _ErrorMessage As String
    Property status As String
    Property data As JSON_DepositfilesGetUploadUrlData
End Class
Public Class JSON_DepositfilesGetUploadUrlData
    Property upload_url As String
End Class

Public Class JSON_DepositfilesError
    <Newtonsoft.Json.JsonProperty("error")>
    Property _ErrorMessage As String
    ''' <summary>
    ''' A reply without "error_code" leaves _ErrorCode at 0.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("error_code")>
    Property _ErrorCode As Integer
End Class
Public Class JSON_DepositfilesStatusCode
    Property status_code As String
    ReadOnly Property Success As Boolean
        Get
            ' Success is False only when status_code is exactly "0"; "1", "00" or Nothing all give
            ' True.
            Return If("0".Equals(status_code), False, True)
        End Get
    End Property
End Class

End Namespace
