' Defines the Newtonsoft.Json shapes for MediaFire API replies: error, session token, action
' token, upload and upload-poll responses, each wrapped in a top-level response object.
' MediafireCls reads token, key and FileUrl values from them; only JSON_MediafireCompleteUpload
' adds logic, turning a finished poll into a file link.
Imports Newtonsoft.Json

Namespace json

    ''' <summary>
    ''' Show ERROR Massage In case of bad request
    ''' </summary>
    Public Class JSON_MediafireError
        Public Property response As JSON_MediafireErrorResponse
    End Class

    Public Class JSON_MediafireErrorResponse
        ''' <summary>
        ''' With NullValueHandling.Ignore a JSON null is skipped, so _ErrorMessage stays Nothing and
        ''' _ErrorCode keeps 0 instead of failing the parse.
        ''' </summary>
        <JsonProperty(NullValueHandling:=NullValueHandling.Ignore, PropertyName:="message")>
        Public Property _ErrorMessage As String

        <JsonProperty(NullValueHandling:=NullValueHandling.Ignore, PropertyName:="error")>
        Public Property _ErrorCode As Integer

    End Class

    ''' <summary>
    ''' gets mediafire access token 
    ''' </summary>
    Public Class JSON_MediafireGetSessionToken
        Public Property response As JSON_MediafireGetSessionToken_Response
    End Class

    Public Class JSON_MediafireGetSessionToken_Response
        Public Property session_token As String
    End Class

    ''' <summary>
    ''' gets mediafire Action token
    ''' </summary>
    Public Class JSON_MediafireGetActionToken
        Public Property response As JSON_MediafireGetActionToken_Response
    End Class

    Public Class JSON_MediafireGetActionToken_Response
        Public Property action_token As String
    End Class

    ''' <summary>
    ''' Upload File to mediafire
    ''' </summary>
    Public Class JSON_MediafireUploadLocalFile
        Public Property response As JSON_MediafireUploadLocalFile_Response
    End Class

    Public Class JSON_MediafireUploadLocalFile_Response
        Public Property doupload As JSON_UploadLocalFile_Doupload
    End Class

    Public Class JSON_UploadLocalFile_Doupload
        Public Property key As String
    End Class

    Public Class JSON_MediafireCompleteUpload
        Public Property response As JSON_MediafireCompleteUploadResponse
        Public ReadOnly Property FileUrl As String
            Get
                ' Only status 99 yields a link, built from quickkey then filename as path
                ' segments, so quickkey abc and filename a.zip give .../file/abc/a.zip/file; any
                ' other status gives Nothing. A reply without response or doupload makes this
                ' getter throw.
                Return If(response.doupload.status.Equals(99), String.Format("http://www.mediafire.com/file/{0}/{1}/file", response.doupload.quickkey, response.doupload.filename), Nothing)
            End Get
        End Property
    End Class

    Public Class JSON_MediafireCompleteUploadResponse
        Public Property doupload As Doupload
    End Class

    Public Class Doupload
        Public Property status As Integer
        Public Property quickkey As String
        Public Property filename As String
    End Class

End Namespace
