' VidCloudCls is inside #If False, so the compiler builds only the json types that follow. The
' class would obtain an upload URL from VidCloud using key and login, post the file as a multipart
' form to it with progress reporting, and start remote downloads by URL. The json types give the
' upload-URL reply a generic envelope whose result nests a data object.
Imports System.IO
Imports System.Net.Http
Imports System.Net.Http.Formatting
Imports System.Security.Cryptography
Imports System.Text
Imports System.Threading
Imports System.Web
Imports Newtonsoft.Json
#If False Then ' helper-library copy (needs HttpHelper, ProgressBarCls, DoWork...): left out of the build
Public Class VidCloudCls


    ''' <summary>
    ''' Here the query carries key before login, and both values are URL-encoded.
    ''' </summary>
    Private Shared Async Function GET_GetUploadUrl(APIKey As String, APILogin As String) As Task(Of String)
        Dim TheUrl = ProgressBarCls.VidCloudApi & "/file/upload_url?key=" & HttpUtility.UrlEncode(APIKey) & "&login=" & HttpUtility.UrlEncode(APILogin)
        Dim HttpHelper As New HttpHelper
        Dim strstatus = Await HttpHelper.GETRequestAsync(Of json.JSON_VidCloudGetUploadUrl)(TheUrl)

        ' The URL sits two levels below the envelope, under result.data. If either level is
        ' Nothing, a NullReferenceException is thrown and the upload's Catch turns it into
        ' Nothing.
        Return strstatus.result.data.url

    End Function

    Public Shared Async Function VidCloudUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, APIKey As String, APILogin As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As CancellationToken = Nothing) As Task(Of ExportToCloud.json.JSON_UploadResult)
        Dim TheTempFile As String = Nothing
        Try


            ' DoWork may set TheTempFile, and the Finally block removes that file once the upload
            ' finishes or fails.
            Dim FileAsString As String = DoWork(FileToUP, TheUpType, TheTempFile)
            Dim Bytes As Byte() = File.ReadAllBytes(FileAsString)
            Dim BytesContent As New ByteArrayContent(Bytes)
            Dim request As New MultipartFormDataContent()
            Dim ParamList As New List(Of KeyValuePair(Of String, String))()
            ParamList.Add(New KeyValuePair(Of String, String)("login", APILogin))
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
            ' The upload address is awaited first, so no bytes are sent until the lookup succeeds.
            Dim strstatus = Await HttpHelperCls.HTTPPostAsync2(Await GET_GetUploadUrl(APIKey, APILogin), request, token)


            ' The reply is parsed regardless of status code. A parse failure throws into the Catch
            ' and yields Nothing.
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
    ''' Adds a remote download job through remotedl/add, passing key, login and the URL-encoded
    ''' FileUrl. The deserialized reply is returned as Object without inspection.
    ''' </summary>
    Private Shared Async Function VidCloudRemoteUpload(FileUrl As String, APIKey As String, APILogin As String) As Task(Of Object)
        Dim SBuilder As New StringBuilder()
        SBuilder.Append(ProgressBarCls.VidCloudApi & "/remotedl/add")
        SBuilder.Append("?key=" & HttpUtility.UrlEncode(APIKey))
        SBuilder.Append("&login=" & HttpUtility.UrlEncode(APILogin))
        SBuilder.Append("&url=" & HttpUtility.UrlEncode(FileUrl))
        Dim HTTPHELPERCLS As New HttpHelper
        Dim StrResult = Await HTTPHELPERCLS.GETRequestAsync(Of Object)(SBuilder.ToString())
        Return StrResult
    End Function
End Class
#End If
Namespace json
''' <summary>
''' This is the VidCloud reply envelope: status, msg bound to _ErrorMessage, and a result typed by
''' TResult.
''' </summary>
Public Class VidCloudResponse(Of TResult)
    Public Property status As Integer
    <JsonProperty("msg")>
    Public Property _ErrorMessage As String
    Public Property result As TResult
End Class
''' <summary>
''' Fixing TResult to JSON_VidCloudGetUploadUrlResult lets the upload-URL reply deserialize into a
''' concrete type.
''' </summary>
Public Class JSON_VidCloudGetUploadUrl
    Inherits VidCloudResponse(Of JSON_VidCloudGetUploadUrlResult)
End Class
''' <summary>
''' The result holds a data object rather than the URL itself, so callers read result.data.url.
''' </summary>
Public Class JSON_VidCloudGetUploadUrlResult
    Public Property data As JSON_VidCloudGetUploadUrlResultData
End Class

End Namespace
