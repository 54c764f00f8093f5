' Uploads a file to Streamango in two steps. GET_GetUploadUrl asks the API for an upload address,
' signing the query with an MD5 hash of the password, and the multipart form is then posted to
' that address through HTTPPostAsync2. StreamangoRemoteUpload builds a similarly signed GET that
' asks the service to fetch a file from a URL. Upload errors are logged and answered with Nothing,
' and any temporary file from DoWork is removed.
Imports System.IO
Imports System.Net.Http
Imports System.Net.Http.Formatting
Imports System.Security.Cryptography
Imports System.Text
Imports System.Threading
Imports System.Web
Public Class StreamangoCls


    ''' <summary>
    ''' The parameter order is password first, then username. The username is URL-encoded, while the
    ''' sign value is the Getmd5Hash output appended as it is.
    ''' </summary>
    Private Shared Async Function GET_GetUploadUrl(ApiPassword As String, ApiUsername As String) As Task(Of String)
        Dim TheUrl = ProgressBarCls.StreamangoApi & "/api/upload/server?key=" & HttpUtility.UrlEncode(ApiUsername) & "&sign=" & Getmd5Hash(ApiPassword)
        Dim HttpHelper As New HttpHelper
        Dim strstatus = Await HttpHelper.GETRequestAsync(Of Object)(TheUrl)
        ' strstatus is typed Object, so .r.Url is a late-bound member access resolved at run time.
        ' A reply lacking those members throws, and the exception reaches the caller's Catch.
        Return strstatus.r.Url
    End Function

    Public Shared Async Function StreamangoUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, ApiPassword As String, ApiUsername As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As CancellationToken = Nothing) As Task(Of ExportToCloud.json.JSON_UploadResult)
        Dim TheTempFile As String = Nothing
        Try


            Dim FileAsString As String = DoWork(FileToUP, TheUpType, TheTempFile)
            Dim Bytes As Byte() = File.ReadAllBytes(FileAsString)
            Dim BytesContent As New ByteArrayContent(Bytes)
            Dim request As New MultipartFormDataContent()
            Dim ParamList As New List(Of KeyValuePair(Of String, String))()
            ' Only the username goes into the form, under key. The password is used solely to sign
            ' the request for the upload address.
            ParamList.Add(New KeyValuePair(Of String, String)("key", ApiUsername))


            For Each item In ParamList
                request.Add(New StringContent(item.Value), item.Key)
            Next


            Dim Stream As New ProgressableStreamContent(BytesContent, 4090, Sub(sender, e)
                                                                                ReportCls?.Report(New ReportStatus With {.ProgressPercentage = e.ProgressPercentage, .BytesTransferred = e.BytesTransferred, .TotalBytes = If(e.TotalBytes Is Nothing, 0, e.TotalBytes), .TextStatus = "Uploading..."})
                                                                            End Sub
            )
                request.Add(Stream, "filecontent", Filename)


            Dim HttpHelperCls As New ExportToCloud.HttpHelper
            ' The inner Await runs first, so the upload address is fetched after the form is built
            ' but before any bytes are posted. If that lookup fails, the POST is skipped and
            ' control goes to Catch.
            Dim strstatus = Await HttpHelperCls.HTTPPostAsync2(Await GET_GetUploadUrl(ApiPassword, ApiUsername), request, token)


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
    ''' The key, sign and url parameters are appended in that order. FileUrl is URL-encoded so its
    ''' own ? and &amp; characters stay inside the url value, and the deserialized reply is returned
    ''' unchecked as Object.
    ''' </summary>
    Private Shared Async Function StreamangoRemoteUpload(FileUrl As String, ApiPassword As String, ApiUsername As String) As Task(Of Object)
        Dim SBuilder As New StringBuilder()
        SBuilder.Append(ProgressBarCls.StreamangoApi & "/api/remoteupload/add")
        SBuilder.Append("?key=" & HttpUtility.UrlEncode(ApiUsername))
        SBuilder.Append("&sign=" & Getmd5Hash(ApiPassword))
        SBuilder.Append("&url=" & HttpUtility.UrlEncode(FileUrl))
        Dim HTTPHELPERCLS As New HttpHelper
        Dim StrResult = Await HTTPHELPERCLS.GETRequestAsync(Of Object)(SBuilder.ToString())
        Return StrResult
    End Function
End Class
