' Calls the Dailymotion REST API to get OAuth tokens by password grant or refresh, to fetch an
' upload URL, and to create a published video from a video URL. The two token calls POST
' form-encoded fields to the token endpoint, while the other calls send an access token string as
' a Bearer header. Each call opens its own Base.HttpClient and deserializes the reply, and every
' call except Remote-style publishing uses Base.JSONhandler for that. The token and upload-URL
' calls throw through ExceptionCls.CreateException on failure. publish_video instead reports the
' outcome through a Success flag on the object it returns.
Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports Newtonsoft.Json
Imports System.Web

Public Class DailymotionCls

    Public Shadows Async Function Authenticate_with_userPwd(Username As String, password As String, client_id As String, client_secret As String) As Task(Of json.JSON_DailymotionGet_Token)

        Dim Parameters = New Dictionary(Of String, String)
        Parameters.Add("grant_type", "password")
        Parameters.Add("client_id", client_id)
        Parameters.Add("client_secret", client_secret)
        Parameters.Add("redirect_uri", "https://redirect.example/Dailymotion/app.html")
        Parameters.Add("username", Username)
        Parameters.Add("password", password)

        ' FormUrlEncodedContent sends the fields as an application/x-www-form-urlencoded POST
        ' body, which keeps the password and client secret out of the URL.
        Dim content = New FormUrlEncodedContent(Parameters)

        Using httpClient = New Base.HttpClient

            Using request_access_token = New HttpRequestMessage
                request_access_token.Method = HttpMethod.Post
                request_access_token.RequestUri = New Uri("https://api.dailymotion.com/oauth/token")
                request_access_token.Content = content

                Using authResponse = Await httpClient.SendAsync(request_access_token,
                                                                 Net.Http.HttpCompletionOption.ResponseContentRead).ConfigureAwait(False)

                    Dim responseBodyAsText As String = Await authResponse.Content.ReadAsStringAsync().ConfigureAwait(False)
                    ' The body is deserialized before the status is checked so that an error reply
                    ' can still supply the message for the exception.
                    Dim data As json.JSON_DailymotionGet_Token = JsonConvert.DeserializeObject(Of json.JSON_DailymotionGet_Token)(responseBodyAsText, Base.JSONhandler)

                    ' Success needs both HTTP 200 and an _error value other than
                    ' "invalid_request"; any other status, or that error value, falls through to
                    ' the throw.
                    If authResponse.StatusCode = HttpStatusCode.OK Then
                        If data._error <> "invalid_request" Then
                            Return data
                        End If
                    End If

                    Throw ExceptionCls.CreateException(data._ErrorMessage, authResponse.StatusCode)

                End Using

            End Using
        End Using

    End Function

    Public Shadows Async Function refreshTokens(client_id As String, client_secret As String, refresh_token As String) As Task(Of json.JSON_ExchangingVerificationCodeForToken)

        Dim requestUrl = "https://api.dailymotion.com/oauth/token"

        Dim Parameters = New Dictionary(Of String, String)
        Parameters.Add("grant_type", "refresh_token")
        Parameters.Add("client_id", client_id)
        Parameters.Add("client_secret", client_secret)
        Parameters.Add("refresh_token", refresh_token)

        Dim content = New FormUrlEncodedContent(Parameters)

        Using Client = New Base.HttpClient

            Using request = New HttpRequestMessage
                request.Method = HttpMethod.Post
                request.RequestUri = New Uri(requestUrl)
                request.Content = content

                Using Response = Await Client.SendAsync(request, Net.Http.HttpCompletionOption.ResponseContentRead).ConfigureAwait(False)
                    Dim responseBodyAsText As String = Await Response.Content.ReadAsStringAsync().ConfigureAwait(False)
                    Dim data = Newtonsoft.Json.JsonConvert.DeserializeObject(Of json.JSON_ExchangingVerificationCodeForToken)(responseBodyAsText, Base.JSONhandler)

                    ' Unlike password authentication, any 2xx status counts as success here, and
                    ' no error field is inspected.
                    If Response.IsSuccessStatusCode = True Then
                        Return data
                    Else
                        Throw ExceptionCls.CreateException(data._ErrorMessage, Response.StatusCode)
                    End If

                End Using
            End Using

        End Using

    End Function

    Public Shadows Async Function Get_UploadUrl(access_token As String) As Task(Of String)

        Using client = New Base.HttpClient
            ' Headers go on the client's defaults, which is harmless because this client instance
            ' serves only this one request.
            client.DefaultRequestHeaders.Accept.Add(New MediaTypeWithQualityHeaderValue("application/json"))
            client.DefaultRequestHeaders.Authorization = New Headers.AuthenticationHeaderValue("Bearer", access_token)

            Dim req = New Uri("https://api.dailymotion.com/file/upload")

            Using Response = Await client.GetAsync(req).ConfigureAwait(False)
                Dim responseBodyAsText As String = Await Response.Content.ReadAsStringAsync().ConfigureAwait(False)
                Dim data = Newtonsoft.Json.JsonConvert.DeserializeObject(Of json.JSON_DailymotionGetUploadUrl)(responseBodyAsText, Base.JSONhandler)

                If Response.IsSuccessStatusCode = True Then
                    ' Only upload_url is passed back; the rest of the reply is discarded.
                    Return data.upload_url
                End If

                Throw ExceptionCls.CreateException(data._ErrorMessage, Response.StatusCode)

            End Using
        End Using

    End Function

    ''' <summary>
    ''' Makes no request and always returns an empty string.
    ''' </summary>
    Public Shadows Async Function upload_file(file_path As String, uploadUrl As String, access_token As String) As Task(Of String)
        'Funzione deprecata è stato inserito internamente alla funzione di publish


        Return ""
    End Function

    Public Shadows Async Function publish_video(video_url As String, tite As String, access_token As String) As Task(Of json.JSON_DailymotionCompleteUpload)

        'https://developer.dailymotion.com/api#video-upload

        'Fix The request was aborted: Could not create SSL/TLS secure channel.
        System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12

        ' SecurityProtocol on ServicePointManager is a static, process-wide setting, so this
        ' assignment also affects connections the application opens afterwards, not only this
        ' request.
        Dim Parameters = New Dictionary(Of String, String)
        Parameters.Add("url", video_url)
        Parameters.Add("title", tite)
        ' The Boolean values are implicitly converted to the strings "True" and "False" when
        ' stored in the Dictionary(Of String, String), so those words are what the query string
        ' carries.
        Parameters.Add("published", True)
        Parameters.Add("private", False)

        Using client = New Base.HttpClient
            client.DefaultRequestHeaders.Accept.Add(New MediaTypeWithQualityHeaderValue("application/json"))
            client.DefaultRequestHeaders.Authorization = New Headers.AuthenticationHeaderValue("Bearer", access_token)
            client.DefaultRequestHeaders.UserAgent.ParseAdd("DailymotionSDK")
            client.DefaultRequestHeaders.ConnectionClose = True

            Dim request As New HttpRequestMessage
            request.Method = HttpMethod.Post
            ' All fields travel in the query string, and the request has no body.
            request.RequestUri = New Uri("https://api.dailymotion.com/me/videos" & utilites.AsQueryString(Parameters))

            Dim Response = Await client.SendAsync(request, Net.Http.HttpCompletionOption.ResponseContentRead).ConfigureAwait(False)
            Dim responseBodyAsText = Await Response.Content.ReadAsStringAsync()
            Dim data = Newtonsoft.Json.JsonConvert.DeserializeObject(Of json.JSON_DailymotionCompleteUpload)(responseBodyAsText, Base.JSONhandler)
            ' If deserialization yields Nothing, for example on an empty body, a fresh object is
            ' substituted so that Success can still be set below.
            If data Is Nothing Then data = New json.JSON_DailymotionCompleteUpload

            ' No exception is raised on failure: any non-2xx status returns the object with
            ' Success = False, so callers must check the flag.
            If Response.IsSuccessStatusCode = True Then
                data.Success = True
                Return data
            Else
                data.Success = False
                Return data
            End If

        End Using

    End Function

End Class
