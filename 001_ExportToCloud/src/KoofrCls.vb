' Uploads a file or stream to a Koofr account by walking the web sign-in flow over one handler
' whose cookie container carries the session between requests. The order is fixed: GET the login
' page, POST the escaped credentials, POST to websign for a base URL, signature and info value,
' send the file data to a content/upload URL built from those, then GET that URL with the send's
' response appended and parse its JSON as the result. Rejected input and non-success statuses
' return a JSON_UploadResult whose Link holds a message; exceptions from the HTTP calls and
' parsing reach the caller.
Imports System.IO
Imports System.Net
Imports Newtonsoft.Json
Imports System.Threading
Imports System.Net.Http
Imports System.Net.Http.Handlers

#Region "Koofr"

Public Class KoofrCls

    ''' <summary>
    ''' For uploading a File / FileStream
    ''' </summary>
    ''' <param name="FileToUP">FILE PATH OR FILESTREAM</param>
    ''' <param name="TheUpType">FILE or STREAM</param>
    ''' <param name="Filename">Remote FileName</param>
    ''' <param name="UserName">Account UserName/E-Mail</param>
    ''' <param name="PassWord">Passowrd</param>
    ''' <param name="ReportCls">IProgress for Uploading Progress</param>
    Public Shared Async Function KoofrUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, UserName As String, PassWord As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional ByVal token As CancellationToken = Nothing) As Task(Of json.JSON_UploadResult)

        Dim UpResult As json.JSON_UploadResult
        ' File_Data is built before the checks below, so StreamFromFileOrStream runs even for
        ' input that is then rejected with a message.
        Dim File_Data As FileStreamModel = FileStreamModel.StreamFromFileOrStream(TheUpType, FileToUP, Filename)

        ' Redirects are followed and cookies kept; every request in this method rides on this one
        ' handler and is disposed with it.
        Using httpHandler = New WebRequestHandler() With {
            .AllowAutoRedirect = True,
            .CookieContainer = New CookieContainer(),
            .PreAuthenticate = True,
            .UseCookies = True}

            ' AndAlso short-circuits, so File.Exists only sees FileToUP when it is meant to be a
            ' path; a stream passes on a non-null check alone.
            If (TheUpType = Enums.SentFileType.File AndAlso File.Exists(FileToUP)) OrElse
               (TheUpType = Enums.SentFileType.Stream AndAlso FileToUP IsNot Nothing) Then

                If Not String.IsNullOrEmpty(UserName) AndAlso Not String.IsNullOrEmpty(PassWord) Then

                    ' Progress is hooked on this wrapper, which is handed only to
                    ' KoofrPostMultiPartFormData; the login, websign and final GET go through
                    ' httpClient, built on httpHandler itself, so they raise no progress events.
                    ' TotalBytes falls back to 0 when the length is unknown.
                    Dim ProgressHandler = New ProgressMessageHandler(httpHandler)

                    If ReportCls IsNot Nothing Then
                        AddHandler ProgressHandler.HttpSendProgress, Function(sender, e)
                                                                         ReportCls.Report(New ReportStatus With {
                                                                             .ProgressPercentage = e.ProgressPercentage,
                                                                             .BytesTransferred = e.BytesTransferred,
                                                                             .TotalBytes = If(e.TotalBytes, 0),
                                                                             .TextStatus = "Uploading..."})
                                                                     End Function
                    End If

                    Dim LoginUrl As String = "https://app.koofr.net/login"

                    Using httpClient = HttpClientMultiPartFormDataRequest(New HttpClient(httpHandler), LoginUrl)
                        ' The page body is never read; the GET runs so that any cookies the login
                        ' page sets are in the container before the credentials are posted.
                        Using Result = Await httpClient.GetAsync(LoginUrl, token)

                            ' Both values are percent-escaped so characters like & or = cannot
                            ' split the form; a password of p&q, for example, is sent as p%26q.
                            Dim LoginData As New StringContent(String.Format("email={0}&password={1}", {Uri.EscapeDataString(UserName), Uri.EscapeDataString(PassWord)}), Text.Encoding.UTF8, "application/x-www-form-urlencoded")
                            Using LoginResult = Await httpClient.PostAsync(LoginUrl, LoginData, token)

                                If LoginResult.IsSuccessStatusCode Then

                                    Dim formDatas = New MultipartFormDataContent()
                                    formDatas.Add(LoginData)

                                    ' The login form is wrapped in a multipart container only to
                                    ' feed FixBoundary, whose result goes to Boundary with
                                    ' httpClient before the websign POST, so whatever they set on
                                    ' the client applies from that request on.
                                    Dim NewBoundary As String = FixBoundary(formDatas)
                                    Boundary(httpClient, NewBoundary)

                                    Dim FinalUrl As String = "https://app.koofr.net/websign"

                                    Dim content As New FormUrlEncodedContent(
                                    {New KeyValuePair(Of String, String)("path", "/"),
                                    New KeyValuePair(Of String, String)("filename", File_Data.FileName),
                                    New KeyValuePair(Of String, String)("tzoffset", "-3")
                                                               })

                                    Using FinalResult = Await httpClient.PostAsync(FinalUrl, content, token)

                                        If FinalResult.IsSuccessStatusCode Then
                                            Dim FinalDataJson As String = Await FinalResult.Content.ReadAsStringAsync

                                            Dim FinalData As json.JSON_KoofrGetWebSign = JsonConvert.DeserializeObject(Of json.JSON_KoofrGetWebSign)(FinalDataJson)

                                            ' Now.ToString follows the current culture, so the
                                            ' format varies by machine. Plus signs are escaped
                                            ' before spaces turn into +, keeping the two distinct:
                                            ' 10:15:30 AM becomes 10%3A15%3A30+AM, while swapping
                                            ' the last two replacements would turn every space
                                            ' into %2B.
                                            Dim TimeStamp As String = Now.ToString.Replace(":", "%3A").Replace("+", "%2B").Replace(" ", "+")

                                            ' The web signature goes in X-Koofr-Password, not
                                            ' the account password. The email and filename are
                                            ' escaped, and "content=" is left open for the
                                            ' POST response.
                                            Dim UploadUrl As String = String.Format("https://{0}/content/upload?X-Koofr-Email={1}&X-Koofr-Password={2}&_={3}&path=/&filename={4}&info={5}&content=",
                                                                      FinalData.BaseUrl,
                                                                      Uri.EscapeDataString(UserName),
                                                                      FinalData.WebSign,
                                                                      TimeStamp,
                                                                      Uri.EscapeDataString(File_Data.FileName),
                                                                      FinalData.Info)

                                            Dim PostData As String = Await KoofrPostMultiPartFormData(File_Data, UploadUrl, TheUpType, ProgressHandler)

                                            ' This GET takes no cancellation token, and
                                            ' GetStringAsync throws on a non-success status, so a
                                            ' failure here surfaces as an exception rather than as
                                            ' a message in Link.
                                            Dim SecondStepJson As String = Await httpClient.GetStringAsync(UploadUrl & PostData)

                                            UpResult = JsonConvert.DeserializeObject(Of json.JSON_UploadResult)(SecondStepJson)

                                        Else
                                            ' The text is fixed: whatever status websign actually
                                            ' returned, Link reports 403 Forbidden.
                                            UpResult = New json.JSON_UploadResult With {
                                                .Link = "FinalResult Failed : 403 Forbidden"
                                            }
                                        End If
                                    End Using

                                Else
                                    ' Reached when the credential POST is not a success status;
                                    ' websign and the upload are skipped.
                                    UpResult = New json.JSON_UploadResult With {
                                        .Link = "LoginResult Failed : 403 Forbidden"
                                    }
                                End If
                            End Using
                        End Using
                    End Using
                Else
                    UpResult = New json.JSON_UploadResult With {
                        .Link = "UserName Or Pass Are Empty!"
                    }
                End If
            Else
                UpResult = New json.JSON_UploadResult With {
                    .Link = "Found No File For Uploading"
                }
            End If
        End Using

        Return UpResult

    End Function

End Class

#End Region
