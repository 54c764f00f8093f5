' Uploads content to Depositfiles through its v2 API, which first needs an access token from
' Get_Token. DepositfilesUpload sends links to the remote-upload endpoint. For other content it
' first requests an upload server address with the token, then posts a multipart form holding the
' token and a "files" part through a progress-reporting handler. Replies are parsed into JSON
' types, and failures become JSON_UploadResult values with ErrorCode -1. A successful file upload
' reports only Success, without a file URL.
Imports System.Net.Http
Imports ExportToCloud.json
Imports System.IO
Imports System.Net
Imports System.Net.Http.Handlers
Imports System.Globalization
Imports System.Threading
Imports CL
Imports Newtonsoft.Json

Public Class DepositfilesCls

    'Get Token
    Public Shared Async Function Get_Token(Username As String, Password As String) As Task(Of String)
        Dim AccessToken As String = Nothing

        Dim NVC As New List(Of KeyValuePair(Of String, String))
        NVC.Add(New KeyValuePair(Of String, String)("login", Username))
        NVC.Add(New KeyValuePair(Of String, String)("password", Password))

        Using client = New HttpClient(New CloudHClientHandler With {.RemoveSpace = True})
            ' no-cache asks intermediaries not to answer the login from a cached response.
            client.DefaultRequestHeaders.Add("Cache-Control", "no-cache")

            Using contentpost As New FormUrlEncodedContent(NVC)
                contentpost.Headers.ContentType.CharSet = ""

                ' Post it!
                Dim respo As HttpResponseMessage
                Dim m As String

                ' Network errors and an unreadable response body both end in this catch.
                Try
                    respo = Await client.PostAsync("https://dfiles.eu/api/v2/user/login", contentpost)
                    m = Await respo.Content.ReadAsStringAsync
                Catch ex As Exception
                    Return "API ERROR:" & ex.Message
                End Try

                Dim _Results As JSON_DepositfilesGetToken
                Try
                    _Results = JsonConvert.DeserializeObject(Of JSON_DepositfilesGetToken)(m)
                Catch ex As Exception
                    Return "API ERROR: Result not well formatted:" & m
                End Try


                ' A non-200 status inside the JSON body counts as a failure even when the HTTP
                ' call itself succeeded, and the service's message is passed on.
                If Not _Results.status = 200 Then
                    Return "API ERROR: " & _Results._ErrorMessage
                End If

                ' A 200 reply without a token is still reported as an error, with the raw reply
                ' attached for diagnosis.
                If Not String.IsNullOrEmpty(_Results.data.token) Then
                    AccessToken = _Results.data.token
                Else
                    Return "ERROR: Unable to get access token: " & m
                End If

            End Using
        End Using

        Return AccessToken
    End Function

    ''' <summary>
    ''' Returns the upload server address only when the reply's status is 200, else Nothing; the
    ''' token goes in the query string, a failed GET throws to the caller, and the 60-minute timeout
    ''' applies only to this request.
    ''' </summary>
    Private Shared Async Function GET_GetUploadUrl(AccessToken As String) As Task(Of String)
        Dim Result As String = Nothing

        Dim ApiUrl As String = $"https://dfiles.eu/api/v2/file/upload?token={AccessToken}"
        Using client = New HttpClient(New CloudHClientHandler With {.RemoveSpace = True}) With {.Timeout = TimeSpan.FromMinutes(60)}
            Result = Await client.GetStringAsync(ApiUrl)
        End Using
        Dim _Results As JSON_DepositfilesGetUploadUrl = JsonConvert.DeserializeObject(Of JSON_DepositfilesGetUploadUrl)(Result)

        Dim oUrl As String = Nothing
        If _Results.status = 200 Then
            oUrl = _Results.data.upload_url
        End If

        Return oUrl
    End Function
    ''' <summary>
    ''' Url uploads return straight after the remote-upload call; String and every other type take
    ''' the server lookup and the multipart path below.
    ''' </summary>
    Public Shared Async Function DepositfilesUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String,
                                                    AccessToken As String,
                                                    Optional ReportCls As IProgress(Of ReportStatus) = Nothing,
                                                    Optional token As CancellationToken = Nothing) As Task(Of JSON_UploadResult)

        Select Case TheUpType
            Case Enums.SentFileType.Url
                'Url of file to upload remotely
                Return Await DepositfilesRemoteUpload(FileToUP, AccessToken)
        End Select

        Dim UploadServer As String = Await GET_GetUploadUrl(AccessToken)
        ' An empty address or an HTML 502 page ends the upload with ErrorCode -1 before any file
        ' data is sent.
        If String.IsNullOrEmpty(UploadServer) OrElse UploadServer.Contains("<title>502 Bad Gateway</title>") Then
            Return New JSON_UploadResult With {.ErrorMsg = "Error when trying GET Depositfiles server for upload.", .ErrorCode = -1}
        End If

        Dim RemoteData As JSON_DepositfilesStatusCode

        ' The boundary is built from the current tick count, so it differs between calls; the next
        ' two lines strip the quotes the framework puts around it in the Content-Type header,
        ' leaving boundary=Upload----followed by the ticks.
        Using content = New MultipartFormDataContent("Upload----" + DateTime.Now.Ticks.ToString(CultureInfo.InvariantCulture))
            Dim boundary = content.Headers.ContentType.Parameters.First(Function(o) o.Name = "boundary")
            boundary.Value = boundary.Value.Replace("""", String.Empty)

            ' The token is sent in this form field as well as in the query of the upload-address
            ' request.
            content.Add(New StringContent(AccessToken), """token""")

            Select Case TheUpType
                Case Enums.SentFileType.String
                    ' String content is sent as text under the same "files" name, with Filename as
                    ' the part's file name.
                    content.Add(New StringContent(FileToUP), """files""", Filename)
                Case Else
                    Dim ofile As New ProgressableStreamContent(FileToUP, ReportCls)
                    content.Add(ofile, """files""", Filename)
            End Select

            Dim Responses As HttpResponseMessage

            'New httphandler for POST
            Dim handler As New CloudHClientHandler With {.ContentType = CloudHClientHandler.PostContentType.FORMDATA}
            Dim progress As New ProgressMessageHandler(handler)
            ' Progress events map onto ReportStatus only when a reporter is given, and an unknown
            ' total length is reported as 0.
            If ReportCls IsNot Nothing Then
                AddHandler progress.HttpSendProgress, Function(sender, e)
                                                          ReportCls.Report(New ReportStatus With {.ProgressPercentage = e.ProgressPercentage, .BytesTransferred = e.BytesTransferred, .TotalBytes = If(e.TotalBytes.HasValue, e.TotalBytes, 0), .TextStatus = "Uploading..."})
                                                      End Function
            End If

            Using client = New HttpClient(progress) With {.Timeout = TimeSpan.FromHours(4)}
                ' Disables Expect: 100-continue so the body follows the headers without waiting
                ' for an interim reply.
                client.DefaultRequestHeaders.ExpectContinue = False
                ' Post it!
                Try
                    ' DiskFile posts ignore the cancellation token, and Url never reaches this
                    ' point because it returned above.
                    Select Case TheUpType
                        Case Enums.SentFileType.DiskFile, Enums.SentFileType.Url
                            Responses = Await client.PostAsync(UploadServer, content)
                        Case Else
                            Responses = Await client.PostAsync(UploadServer, content, token)
                    End Select

                Catch ex As Exception
                    Return New JSON_UploadResult With {.ErrorMsg = "Unable to upload file: " & ex.Message, .ErrorCode = -1}
                End Try

                If Responses.Content Is Nothing Then Return New JSON_UploadResult With {.ErrorMsg = "Error: unable to upload file.", .ErrorCode = -1}

                Dim m = Await Responses.Content.ReadAsStringAsync

                If String.IsNullOrEmpty(m) Then
                    Return New JSON_UploadResult With {.ErrorMsg = "Error: unable to upload file.", .ErrorCode = -1}
                End If

                Try
                    RemoteData = JsonConvert.DeserializeObject(Of JSON_DepositfilesStatusCode)(m)
                Catch ex As Exception
                    Return New JSON_UploadResult With {.ErrorMsg = ex.Message, .ErrorCode = -1}
                End Try


                ' The outcome comes from the parsed Success flag, and the reply's status_code text
                ' becomes the error message.
                If Not RemoteData.Success Then
                    Return New JSON_UploadResult With {.ErrorMsg = RemoteData.status_code, .ErrorCode = -1}
                End If
            End Using
        End Using

        ' Callers get no URL back from this path and can rely only on Success.
        Return New JSON_UploadResult With {.Success = True}
    End Function

    ''' <summary>
    ''' Posts url and token as a URL-encoded form; a transport failure returns a JSON_UploadResult
    ''' with ErrorCode -1, and the other paths return Nothing.
    ''' </summary>
    Private Shared Async Function DepositfilesRemoteUpload(FileUrl As String, AccessToken As String) As Task(Of Object)

        Dim NVC As New List(Of KeyValuePair(Of String, String))
        NVC.Add(New KeyValuePair(Of String, String)("url", FileUrl))
        NVC.Add(New KeyValuePair(Of String, String)("token", AccessToken))


        Using client = New HttpClient(New CloudHClientHandler With {.RemoveSpace = True}) With {.Timeout = TimeSpan.FromHours(4)}

            Using contentpost As New FormUrlEncodedContent(NVC)
                contentpost.Headers.ContentType.CharSet = ""

                ' Post it!
                Dim respo As HttpResponseMessage

                Try
                    respo = Await client.PostAsync("https://dfiles.eu/api/v2/file/remote_upload", contentpost)
                Catch ex As Exception
                    Return New JSON_UploadResult With {.ErrorMsg = "Unable to upload file: " & ex.Message, .ErrorCode = -1}
                End Try

                If respo Is Nothing OrElse respo.Content Is Nothing Then Return Nothing

                Dim m = Await respo.Content.ReadAsStringAsync
                Return Nothing

            End Using
        End Using

        Return Nothing
    End Function

End Class
