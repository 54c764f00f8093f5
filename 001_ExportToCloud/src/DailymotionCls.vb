' Uploads videos to Dailymotion through its OAuth and file endpoints. Get_Token performs a
' password grant and RenewExpiredToken a refresh grant, and the resulting access token drives
' DailymotionUpload. That method first fetches an upload URL. For an InputBox source it asks
' Dailymotion to create the video straight from the given URL; otherwise it posts the file content
' to the upload URL with progress reporting, reads back the stored file's URL, and hands that URL
' to the same video-creation call. The created video's url becomes LinkUrl on the result.
Imports System.Collections.Specialized
Imports System.Net.Http
Imports System.Net.Http.Formatting
Imports System.Net.Http.Headers
Imports System.Net.Http.Handlers
Imports System.Threading

Public Class DailymotionCls

    ''' <summary>
    ''' Exchange verification code for token
    ''' </summary>
    Public Shared Async Function Get_Token(APIKey As String, APISecret As String, Username As String, Password As String) As Task(Of json.JSON_DailymotionGet_Token)
        ' The form fields make up an OAuth password grant that requests the write scope, which is
        ' sent as a form POST to the token endpoint.
        Dim keyValues As NameValueCollection = New NameValueCollection
        keyValues.Add("grant_type", "password")
        keyValues.Add("client_id", APIKey)
        keyValues.Add("client_secret", APISecret)
        keyValues.Add("username", Username)
        keyValues.Add("password", Password)
        keyValues.Add("scope", "write")
        Dim URL As String = "https://api.dailymotion.com/oauth/token"
        Dim TheResult = Await HttpClientWrapper.HttpClient_PostAsync(Of json.JSON_DailymotionGet_Token)(URL, keyValues, )
        Return TheResult
    End Function

    ''' <summary>
    ''' Renew an expired Token
    ''' </summary>
    Public Shared Async Function RenewExpiredToken(TheRefreshToken As String, APIKey As String, APISecret As String) As Task(Of json.JSON_ExchangingVerificationCodeForToken)
        ' The refresh grant trades the refresh token for a new access token, so the user's
        ' password is not needed again.
        Dim keyValues As NameValueCollection = New NameValueCollection
        keyValues.Add("grant_type", "refresh_token")
        keyValues.Add("client_id", APIKey)
        keyValues.Add("client_secret", APISecret)
        keyValues.Add("refresh_token", TheRefreshToken)
        Dim URL As String = "https://api.dailymotion.com/oauth/token"
        Dim TheResult = Await HttpClientWrapper.HttpClient_PostAsync(Of json.JSON_ExchangingVerificationCodeForToken)(URL, keyValues, )
        Return TheResult
    End Function


    ''' <summary>
    ''' Get the Dailymotion upload URL
    ''' </summary>
    Private Shared Async Function GetUploadUrl(AccessToken As String) As Task(Of String)

        Dim keyValues As NameValueCollection = New NameValueCollection
        ' The access token travels in the request values rather than in an Authorization header.
        keyValues.Add("access_token", AccessToken)

        Dim URL As String = "https://api.dailymotion.com/file/upload"

        Dim TheResult = Await HttpClientWrapper.HttpClient_GETRequest(Of json.JSON_DailymotionGetUploadUrl)(URL, keyValues, )
        ' Only upload_url is passed back, so any error details in this reply go no further.
        Return TheResult.upload_url
    End Function

    ''' <summary>
    ''' Core function of uploading. To upload will use POST
    ''' </summary>
    Public Shared Async Function DailymotionUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, AccessToken As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As CancellationToken = Nothing) As Task(Of json.JSON_UploadResult)


        Dim TheResult As New json.JSON_UploadResult
        'Get upload url
        Dim UploadUrl As String = Await GetUploadUrl(AccessToken)

        ' For InputBox, FileToUP is a URL string that Dailymotion fetches itself, so no bytes are
        ' sent from here.
        If TheUpType = Enums.SentFileType.InputBox Then
            Dim TheRemoteVideo = Await DailymotionRemoteUpload(CStr(FileToUP), Filename, AccessToken)
            ' If the creation call returns Nothing, LinkUrl stays unset and the empty result is
            ' returned.
            If TheRemoteVideo IsNot Nothing Then
                TheResult.LinkUrl = TheRemoteVideo.url
            End If
            Return TheResult
        End If

        Dim keyValues As New Dictionary(Of String, Object)
        keyValues.Add("file", FileToUP)

        Dim TheStream As ProgressableStreamContent = Nothing
        Dim TheProgress As HttpProgressMessageHandler = Nothing


        ' The content is built from the "file" entry for the upload URL, and TheUpType is passed
        ' through unchanged.
        TheStream = Await HttpClientWrapper.HttpClient_UploadFileAsync(Of ProgressableStreamContent)(UploadUrl, keyValues, ReportCls, TheUpType, )

        ' Progress is forwarded as string-valued ReportStatus objects, and an unknown total is
        ' shown as "0".
        AddHandler TheStream.ProgressChanged, Sub(sender, e)
                                                  Dim TheStatus As ReportStatus = New ReportStatus With {
                                                    .ProgressPercentage = CStr(e.ProgressPercentage),
                                                    .BytesTransferred = CStr(e.BytesTransferred),
                                                    .TotalBytes = CStr(If(e.TotalBytes, 0)),
                                                    .TextStatus = "Uploading..."
                                                   }
                                                  If ReportCls IsNot Nothing Then
                                                      ReportCls.Report(TheStatus)
                                                  End If
                                              End Sub

        'cancel is used only for the first pass
        If Not token = Nothing Then token.ThrowIfCancellationRequested()

        'Only Http works OK
        Dim TheResponseString As String = Nothing
        Using http As New HttpClient()
            Using response = Await http.PostAsync(UploadUrl, TheStream, token)
                ' A non-2xx status throws before the body is read, and the Using blocks dispose
                ' the response and the client in either case.
                response.EnsureSuccessStatusCode()
                Dim TheContentResponse As Net.Http.HttpContent = response.Content
                TheResponseString = Await TheContentResponse.ReadAsStringAsync()
            End Using
        End Using


        ' The upload reply gives the URL under which Dailymotion stored the posted file.
        Dim McData = Newtonsoft.Json.JsonConvert.DeserializeObject(Of json.JSON_DailymotionUploadResult)(TheResponseString)

        'Now need to complete
        If McData IsNot Nothing Then
            ' The stored file's URL goes through the same creation call as a remote upload, and
            ' that call turns it into a video.
            Dim TheVideo = Await DailymotionRemoteUpload(McData.url, Filename, AccessToken)
            If Not TheVideo Is Nothing Then
                TheResult.LinkUrl = TheVideo.url
            End If
        End If

        Return TheResult
    End Function

    ''' <summary>
    ''' Posts the token, the source URL, a fixed "news" channel and Filename as the title to the
    ''' me/videos endpoint. Both callers read url from the reply.
    ''' </summary>
    Private Shared Async Function DailymotionRemoteUpload(VideoUrl As String, Filename As String, AccessToken As String) As Task(Of json.JSON_DailymotionCompleteUpload)

        Dim keyValues As NameValueCollection = New NameValueCollection
        keyValues.Add("access_token", AccessToken)
        keyValues.Add("url", VideoUrl)
        keyValues.Add("channel", "news")
        keyValues.Add("title", Filename)
        Dim URL As String = "https://api.dailymotion.com/me/videos"

        Dim TheResult = Await HttpClientWrapper.HttpClient_PostAsync(Of json.JSON_DailymotionCompleteUpload)(URL, keyValues, )
        Return TheResult
    End Function



End Class
