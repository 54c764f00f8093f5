' Uploads content to the ddl.to file host and turns each outcome into a JSON_UploadResult.
' DDLtoUpload builds a multipart form holding the API key plus a link, a string body or a
' progress-reporting stream. It posts the form through a CloudHClientHandler wrapped in a
' ProgressMessageHandler and turns the JSON reply into a file URL. Transport, empty-reply and
' parse failures come back as a result with ErrorCode -1 and a message instead of an exception.
' Two private helpers fetch an upload server address and submit a remote link through a
' URL-encoded form, each parsing the reply into its JSON type.
Imports System.Net
Imports System.Net.Http
Imports System.Net.Http.Handlers
Imports System.Threading
Imports CL
Imports ExportToCloud.json
Imports Newtonsoft.Json

Public Class DDLtoCls
#Region "ddl.to"
    ''' <summary>
    ''' Asks the service for an upload server address and returns the JSON "result" field only when
    ''' status is 200, otherwise Nothing; a failed GET throws to the caller.
    ''' </summary>
    Private Shared Async Function GET_GetUploadUrl(APIKey As String) As Task(Of String)
        Dim Result As String = Nothing
        Dim ApiUrl As String = $"https://ddl.to/api/upload/server?key={APIKey}"
        Using client = New HttpClient(New CloudHClientHandler With {.RemoveSpace = True})
            Result = Await client.GetStringAsync(ApiUrl)
        End Using
        Dim _Results As JSON_DDLtoGetUploadUrl = JsonConvert.DeserializeObject(Of JSON_DDLtoGetUploadUrl)(Result)

        Dim oUrl As String = Nothing
        If _Results.status = 200 Then
            oUrl = _Results.UploadUrl
        End If

        Return oUrl
    End Function
    ''' <summary>
    ''' FileToUP is read according to TheUpType: a link for Url, text for String and a stream for
    ''' any other type; on success the result carries only Url, built from the returned file code.
    ''' </summary>
    Public Shared Async Function DDLtoUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String,
                                             APIKey As String,
                                             Optional ReportCls As IProgress(Of ReportStatus) = Nothing,
                                             Optional token As CancellationToken = Nothing) As Task(Of JSON_UploadResult)

        Dim UploadServer As String = "https://ddl.to/api/upload/file"
        If String.IsNullOrEmpty(UploadServer) OrElse UploadServer.Contains("<title>502 Bad Gateway</title>") Then
            Return New JSON_UploadResult With {.ErrorMsg = "Error when trying GET ddl.to server for upload.", .ErrorCode = -1}
        End If

        Dim RemoteData As JSON_DDLtoUpload

        Using content = New MultipartFormDataContent
            ' Field names are passed with their quotes, so each part's Content-Disposition carries
            ' them quoted; the key travels inside the form body, not the URL.
            content.Add(New StringContent(APIKey), """key""")

            Select Case TheUpType
                Case Enums.SentFileType.Url
                    ' A link goes as a plain form field with no Filename, so the host fetches the
                    ' file itself.
                    content.Add(New StringContent(FileToUP), """link""")
                Case Enums.SentFileType.String
                    content.Add(New StringContent(FileToUP), """upload""", Filename)
                Case Else
                    ' Every type other than Url and String lands here, so FileToUP must then be
                    ' something ProgressableStreamContent accepts.
                    Dim ofile As New ProgressableStreamContent(FileToUP, ReportCls)
                    content.Add(ofile, """upload""", Filename)
            End Select

            Dim Responses As HttpResponseMessage

            'New httphandler for POST
            Dim handler As New CloudHClientHandler With {.ContentType = CloudHClientHandler.PostContentType.FORMDATA}
            Dim progress As New ProgressMessageHandler(handler)
            ' Progress is hooked only when a reporter is given; TotalBytes becomes 0 when the
            ' request length is unknown, so consumers must not divide by it.
            If ReportCls IsNot Nothing Then
                AddHandler progress.HttpSendProgress, Function(sender, e)
                                                          ReportCls.Report(New ReportStatus With {.ProgressPercentage = e.ProgressPercentage, .BytesTransferred = e.BytesTransferred, .TotalBytes = If(e.TotalBytes.HasValue, e.TotalBytes, 0), .TextStatus = "Uploading..."})
                                                      End Function
            End If

            ' The four-hour timeout covers the whole post, including the body transfer of large
            ' files.
            Using client = New HttpClient(progress) With {.Timeout = TimeSpan.FromHours(4)}
                ' Turning off Expect: 100-continue makes the client send the body at once instead
                ' of first waiting for the server's interim reply.
                client.DefaultRequestHeaders.ExpectContinue = False
                ' Post it!
                Try
                    ' DiskFile and Url posts go out without the cancellation token, so only the
                    ' remaining types can be cancelled through it.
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
                    ' A reply that is not valid JSON ends here, with the parser's message as
                    ' ErrorMsg.
                    RemoteData = JsonConvert.DeserializeObject(Of JSON_DDLtoUpload)(m)
                Catch ex As Exception
                    Return New JSON_UploadResult With {.ErrorMsg = ex.Message, .ErrorCode = -1}
                End Try

            End Using

        End Using

        ' A parsed reply without file_code yields no FileUrl and is treated as a failure.
        If RemoteData Is Nothing OrElse String.IsNullOrEmpty(RemoteData.FileUrl) Then
            Return New JSON_UploadResult With {.ErrorMsg = "Error: unable to upload file", .ErrorCode = -1}
        End If

        Return New JSON_UploadResult With {.Url = RemoteData.FileUrl}
    End Function

    ''' <summary>
    ''' Posts link and key as a URL-encoded form so the host fetches the file, and returns the
    ''' parsed reply with its job id and file code, or Nothing when no response content arrives.
    ''' </summary>
    Private Shared Async Function DDLtoRemoteUpload(FileUrl As String, APIKey As String) As Task(Of JSON_DDLtoRemoteUpload)
        Dim Result As String = Nothing

        Dim NVC As New List(Of KeyValuePair(Of String, String))
        NVC.Add(New KeyValuePair(Of String, String)("link", FileUrl))
        NVC.Add(New KeyValuePair(Of String, String)("key", APIKey))

        Using client = New HttpClient(New CloudHClientHandler With {.RemoveSpace = True}) With {.Timeout = TimeSpan.FromHours(4)}

            Using contentpost As New FormUrlEncodedContent(NVC)
                contentpost.Headers.ContentType.CharSet = ""

                ' Post it!
                Dim respo As HttpResponseMessage

                Try
                    respo = Await client.PostAsync("https://ddl.to/api/upload/url", contentpost)
                Catch ex As Exception
                End Try

                If respo Is Nothing OrElse respo.Content Is Nothing Then Return Nothing

                Dim m = Await respo.Content.ReadAsStringAsync
                Return JsonConvert.DeserializeObject(Of JSON_DDLtoRemoteUpload)(m)

            End Using
        End Using

        Return Nothing
    End Function
#End Region

End Class
