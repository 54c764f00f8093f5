' VeryStreamCls sits inside #If False, so the compiler builds only the json types after #End If.
' The class would fetch an upload URL using login and key, post a multipart form with progress
' reporting to that URL, and offer a remote-upload GET. The json namespace holds a generic reply
' envelope, and its subclasses fix the result type for each call.
Imports System.IO
Imports System.Net.Http
Imports System.Net.Http.Formatting
Imports System.Security.Cryptography
Imports System.Text
Imports System.Threading
Imports System.Web
Imports Newtonsoft.Json
#If False Then ' helper-library copy (needs HttpHelper, ProgressBarCls, DoWork...): left out of the build
Public Class VeryStreamCls


    ''' <summary>
    ''' The parameters come as APIKey then APIID. APIID is sent as login and APIKey as key, both
    ''' URL-encoded.
    ''' </summary>
    Private Shared Async Function GET_GetUploadUrl(APIKey As String, APIID As String) As Task(Of String)
        Dim TheUrl = ProgressBarCls.VeryStreamApi & "/file/upload_url?login=" & HttpUtility.UrlEncode(APIID) & "&key=" & HttpUtility.UrlEncode(APIKey)
        Dim HttpHelper As New HttpHelper
        Dim strstatus = Await HttpHelper.GETRequestAsync(Of json.JSON_VeryStreamGetUploadUrl)(TheUrl)

        ' The address is read from the typed envelope's result.url. A reply whose result is
        ' Nothing throws NullReferenceException, which the upload's Catch turns into a Nothing
        ' result.
        Return strstatus.result.url
    End Function

    Public Shared Async Function VeryStreamUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, APIKey As String, APIID As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As CancellationToken = Nothing) As Task(Of ExportToCloud.json.JSON_UploadResult)
        Dim TheTempFile As String = Nothing
        Try


            ' If DoWork reports a temporary file through TheTempFile, the Finally block deletes
            ' it.
            Dim FileAsString As String = DoWork(FileToUP, TheUpType, TheTempFile)
            Dim Bytes As Byte() = File.ReadAllBytes(FileAsString)
            Dim BytesContent As New ByteArrayContent(Bytes)
            Dim request As New MultipartFormDataContent()
            Dim ParamList As New List(Of KeyValuePair(Of String, String))()
            ParamList.Add(New KeyValuePair(Of String, String)("login", APIID))
            ParamList.Add(New KeyValuePair(Of String, String)("key", APIKey))
            For Each item In ParamList
                request.Add(New StringContent(item.Value), item.Key)
            Next
            Dim Stream As New ProgressableStreamContent(BytesContent, 4090, Sub(sender, e)
                                                                                ReportCls?.Report(New ReportStatus With {.ProgressPercentage = e.ProgressPercentage, .BytesTransferred = e.BytesTransferred, .TotalBytes = If(e.TotalBytes Is Nothing, 0, e.TotalBytes), .TextStatus = "Uploading..."})
                                                                            End Sub
            )
            request.Add(Stream, "file_1", Filename)


            Dim HttpHelperCls As New ExportToCloud.HttpHelper
            ' The inner Await fetches the upload URL before HTTPPostAsync2 starts. A failed lookup
            ' skips the POST and goes to Catch.
            Dim strstatus = Await HttpHelperCls.HTTPPostAsync2(Await GET_GetUploadUrl(APIKey, APIID), request, token)


            Dim TheResult = Await strstatus.Content.ReadAsAsync(Of json.JSON_UploadResult)()

            Return TheResult
        Catch ex As Exception
            MyError.AddError(ex.ToString)
            Return Nothing
        Finally

            If TheTempFile IsNot Nothing Then
                If File.Exists(TheTempFile) = True Then
                    File.Delete(TheTempFile)
                End If
            End If

        End Try
    End Function

    ''' <summary>
    ''' Builds the url GET as login, key and url parameters. FileUrl is encoded so its query
    ''' characters stay inside the value, and the reply is returned as an unchecked Object.
    ''' </summary>
    Private Shared Async Function VeryStreamRemoteUpload(FileUrl As String, APIKey As String, APIID As String) As Task(Of Object)
        Dim SBuilder As New StringBuilder()
        SBuilder.Append(ProgressBarCls.VeryStreamApi & "/upload/url")
        SBuilder.Append("?login=" & HttpUtility.UrlEncode(APIID))
        SBuilder.Append("&key=" & HttpUtility.UrlEncode(APIKey))
        SBuilder.Append("&url=" & HttpUtility.UrlEncode(FileUrl))
        Dim HTTPHELPERCLS As New HttpHelper
        Dim StrResult = Await HTTPHELPERCLS.GETRequestAsync(Of Object)(SBuilder.ToString)
        Return StrResult

    End Function
End Class
#End If

Namespace json
''' <summary>
''' This is the envelope shared by VeryStream replies. status and the msg field, which JsonProperty
''' binds to _ErrorMessage, are common, while result takes the shape of TResult.
''' </summary>
Public Class VeryStreamResponse(Of TResult)
    Public Property status As Integer
    <JsonProperty("msg")>
    Public Property _ErrorMessage As String
    Public Property result As TResult
End Class

''' <summary>
''' This closed subclass gives GETRequestAsync a non-generic type whose result deserializes as
''' JSON_VeryStreamGetUploadUrlResult.
''' </summary>
Public Class JSON_VeryStreamGetUploadUrl
    Inherits VeryStreamResponse(Of JSON_VeryStreamGetUploadUrlResult)
End Class
Public Class JSON_VeryStreamGetUploadUrlResult
    Public Property url As String
    ''' <summary>
    ''' valid_until is kept as the raw string, with no date parsing.
    ''' </summary>
    Public Property valid_until As String
End Class

Public Class JSON_VeryStreamUpload
    Inherits VeryStreamResponse(Of JSON_VeryStreamUploadResult)
End Class
Public Class JSON_VeryStreamUploadResult
    Public Property url As String
End Class

Public Class JSON_VeryStreamRemoteUpload
    Inherits VeryStreamResponse(Of JSON_VeryStreamRemoteUploadResult)
End Class
Public Class JSON_VeryStreamRemoteUploadResult
    ''' <summary>
    ''' The JSON field id is bound to JobID through JsonProperty. folderid keeps its JSON name.
    ''' </summary>
    <JsonProperty("id")>
    Public Property JobID As String
    Public Property folderid As String
End Class
End Namespace
