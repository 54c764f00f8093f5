' Talks to the MediaFire HTTP API to obtain a session token and to upload a file or stream through
' a chain of token calls. Get_Token signs the email and password with Signature and trades them
' for a session token. MediafireUpload then fetches an upload action token for that session, posts
' the file to simple.php through KoofrPostMultiPartFormData, revokes the action token, and passes
' the returned upload key to GET_CompleteUpload, which polls until MediaFire reports a file link.
' Only the file send goes through the progress-reporting handler; revoke and polling open their
' own clients, and the result's Link carries the file link, a message or Nothing.
Imports System.IO
Imports System.Net
Imports Newtonsoft.Json
Imports System.Threading
Imports System.Net.Http
Imports System.Net.Http.Handlers
Imports System.Security.Cryptography
Imports System.Text

#Region "MediaFire"

Public Class MediafireCls
    ''' <summary>
    ''' gets mediafire access token 
    ''' </summary>
    ''' <param name="Email">your email</param>
    ''' <param name="Password">your password</param>
    Public Shared Async Function Get_Token(Email As String, Password As String) As Task(Of String)

        ' A fresh handler and client serve this single GET and are disposed when it returns.
        Using httpClient = HttpClientRequest(GenerateNewhttpHandler)

            ' Email and password are escaped for the query string, but Signature hashes the
            ' unescaped values.
            Dim requestUri As String = String.Format("https://www.mediafire.com/api/1.1/user/get_session_token.php?email={0}&password={1}&application_id=YOUR_APP_ID&signature={2}",
                                                     Uri.EscapeDataString(Email),
                                                     Uri.EscapeDataString(Password),
                                                     Signature(Email, Password))

            Dim jsonData As String = Await httpClient.GetStringAsync(requestUri)

            Dim Deserialize_Result As json.JSON_MediafireGetSessionToken = JsonConvert.DeserializeObject(Of json.JSON_MediafireGetSessionToken)(jsonData)

            ' When any level of the parsed reply is missing, the raw JSON body is returned in
            ' place of a token, so callers receive the server's reply text and must tell it apart
            ' from a real token.
            If Deserialize_Result IsNot Nothing AndAlso Deserialize_Result.response IsNot Nothing AndAlso Deserialize_Result.response.session_token IsNot Nothing Then
                Return Deserialize_Result.response.session_token
            Else
                Return jsonData
            End If

        End Using

    End Function

    ''' <summary>
    ''' Private Function To Get Action Token
    ''' </summary>
    ''' <param name="AccessToken">The Access TOKEN we Trade for an ACTION_TOKEN</param>
    ''' <returns>returns ACTION_TOKEN</returns>
    Private Shared Async Function GET_GetActionToken(AccessToken As String, UserName As String, PassWord As String) As Task(Of json.JSON_MediafireGetActionToken)

        Using httpClient = HttpClientMultiPartFormDataRequest(GenerateNewhttpHandler)

            ' Requests an upload-type action token with lifespan 1440 for the given session; the
            ' reply is returned as parsed, with no check for an error body.
            Dim jsonData As String = Await httpClient.GetStringAsync(String.Format("https://www.mediafire.com/api/1.1/user/get_action_token.php?response_format=json&session_token={0}&type=upload&lifespan=1440", AccessToken))
            Dim Deserialize_Result = JsonConvert.DeserializeObject(Of json.JSON_MediafireGetActionToken)(jsonData)
            Return Deserialize_Result

        End Using

    End Function

    ''' <summary>
    ''' Some Security Thing
    ''' </summary>
    ''' <param name="Email">is the mail you registered on mediafire</param>
    ''' <param name="Password">is the pass you registered on mediafire</param>
    ''' <returns>returns the final signature as string</returns>
    Private Shared Function Signature(Email As String, Password As String) As String

        Dim AppID = "YOUR_APP_ID", apiKey = "YOUR_API_KEY"

        ' Order matters: the hash input is email, password, app id and API key joined with no
        ' separator, then UTF-8 encoded.
        Dim input = Email + Password + AppID + apiKey

        Using sha1 = New SHA1Managed()

            Dim hash = sha1.ComputeHash(Encoding.UTF8.GetBytes(input))

            Dim sb = New StringBuilder()

            ' Each of SHA-1's 20 bytes becomes two upper-case hex digits, e.g. 10 gives 0A and 255
            ' gives FF, so the signature is always 40 characters.
            For Each b In hash
                sb.Append(b.ToString("X2"))
            Next
            Return sb.ToString()

        End Using

    End Function

    ''' <param name="ActionToken">the UPLOAD_TOKEN</param>
    ''' <param name="AccessToken">the ACCESS_TOKEN</param>
    Private Shared Async Function GET_RevokeActionToken(ActionToken As String, AccessToken As String) As Task

        Using httpClient = HttpClientMultiPartFormDataRequest(GenerateNewhttpHandler)
            Dim jsonData As String = Await httpClient.GetStringAsync(String.Format("https://www.mediafire.com/api/1.1/user/revoke_action_token.php?response_format=json&session_token={0}&token={1}&operation=upload", AccessToken, ActionToken))
            ' The revoke reply is only written to the console; a failed revoke does not stop
            ' MediafireUpload.
            Console.WriteLine(jsonData)
        End Using

    End Function

    ''' <summary>
    ''' For uploading a File / FileStream
    ''' </summary>
    ''' <param name="FileToUP">FILE PATH OR FILESTREAM</param>
    ''' <param name="TheUpType">FILE or STREAM</param>
    ''' <param name="Filename">Remote FileName</param>
    ''' <param name="AccessToken">the Access Token of Mediafire</param>
    ''' <param name="UserName">Account UserName/E-Mail</param>
    ''' <param name="PassWord">Passowrd</param>
    ''' <param name="ReportCls">IProgress for Uploading Progress</param>
    Public Shared Async Function MediafireUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, AccessToken As String, UserName As String, PassWord As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional ByVal token As CancellationToken = Nothing) As Task(Of json.JSON_UploadResult)

        Dim UpResult As json.JSON_UploadResult
        Dim File_Data As FileStreamModel = FileStreamModel.StreamFromFileOrStream(TheUpType, FileToUP, Filename)

        ' Redirects are not followed here, unlike the Koofr upload; cookies are kept for requests
        ' on this handler.
        Using httpHandler = New WebRequestHandler() With {
            .AllowAutoRedirect = False,
            .CookieContainer = New CookieContainer(),
            .PreAuthenticate = False,
            .UseCookies = True}

            ' Only AccessToken authenticates this flow; the check here covers the file or stream
            ' alone, with no credential test.
            If (TheUpType = Enums.SentFileType.File AndAlso File.Exists(FileToUP)) OrElse
                (TheUpType = Enums.SentFileType.Stream AndAlso FileToUP IsNot Nothing) Then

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

                Dim requestUri1 = String.Format("https://www.mediafire.com/api/1.1/user/get_action_token.php?response_format=json&session_token={0}&type=upload&lifespan=1440", AccessToken)

                ' requestUri1 is only handed to the client helper; the GET below rebuilds the same
                ' action-token URL rather than reusing it.
                Using httpClient = HttpClientMultiPartFormDataRequest(New HttpClient(httpHandler), requestUri1)
                    Dim jsonData As String = Await httpClient.GetStringAsync(String.Format("https://www.mediafire.com/api/1.1/user/get_action_token.php?response_format=json&session_token={0}&type=upload&lifespan=1440", AccessToken))
                    Dim ActionToken = JsonConvert.DeserializeObject(Of json.JSON_MediafireGetActionToken)(jsonData)

                    ' The action token reply must carry response.action_token, or the member
                    ' access here throws. The remote name comes from the Filename argument,
                    ' escaped, not from File_Data.
                    Dim requestUri2 = String.Format("https://www.mediafire.com/api/1.4/upload/simple.php?session_token={0}&action_token={1}&filename={2}",
                                AccessToken,
                                ActionToken.response.action_token,
                                Uri.EscapeDataString(Filename))


                    Dim UploadResult As String = Await KoofrPostMultiPartFormData(File_Data, requestUri2, TheUpType, ProgressHandler)
                    ' The upload reply must nest response.doupload.key; that key is what the
                    ' completion poll queries.
                    Dim UploadKey As String = JsonConvert.DeserializeObject(Of json.JSON_MediafireUploadLocalFile)(UploadResult).response.doupload.key

                    ' The action token is revoked once the bytes are sent and before polling, so
                    ' polling runs on the session token alone.
                    Await GET_RevokeActionToken(ActionToken.response.action_token, AccessToken)

                    Dim CompleteResult As String = Await GET_CompleteUpload(UploadKey, AccessToken)

                    ' Link carries whatever GET_CompleteUpload returned, which is Nothing when
                    ' status 99 never arrived within the poll limit.
                    UpResult = New json.JSON_UploadResult With {
                        .Link = CompleteResult
                    }

                End Using
            Else
                UpResult = New json.JSON_UploadResult With {
                    .Link = "Found No File For Uploading"
                }
            End If

        End Using

        Return UpResult

    End Function

    ''' <summary>
    ''' Final Step to Complete the upload On mediafire
    ''' </summary>
    ''' <param name="UploadKey">UPLOAD_KEY</param>
    ''' <param name="AccessToken">ACCESS_TOKEN</param>
    Private Shared Async Function GET_CompleteUpload(UploadKey As String, AccessToken As String) As Task(Of String)

        Dim res As String
        Using httpClient = HttpClientMultiPartFormDataRequest(GenerateNewhttpHandler)

            Dim requestUri3 = String.Format("https://www.mediafire.com/api/1.4/upload/poll_upload.php?query=" + UploadKey + "&session_token={0}&response_format=json", AccessToken)
            Dim jsonData3 As String = Await httpClient.GetStringAsync(requestUri3)
            ' One poll runs before the loop, so an upload that is already finished returns without
            ' delay; at most 61 requests are sent in total.
            res = JsonConvert.DeserializeObject(Of json.JSON_MediafireCompleteUpload)(jsonData3).FileUrl
            ' Polls again every 5 seconds until FileUrl is non-null, which only happens once
            ' status is 99. After 60 more polls (5 minutes) it gives up and returns Nothing.
            Dim polls As Integer = 0
            While res Is Nothing AndAlso polls < 60

                polls += 1
                Await Task.Delay(TimeSpan.FromSeconds(5))
                requestUri3 = String.Format("https://www.mediafire.com/api/1.4/upload/poll_upload.php?query=" + UploadKey + "&session_token={0}&response_format=json", AccessToken)
                jsonData3 = Await httpClient.GetStringAsync(requestUri3)
                res = JsonConvert.DeserializeObject(Of json.JSON_MediafireCompleteUpload)(jsonData3).FileUrl

            End While

        End Using

        ' Returns the built file link, or Nothing when the poll limit is reached.
        Return res

    End Function

End Class

#End Region
