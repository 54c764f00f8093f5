' Provides HTTP clients for two remote hosting APIs as subclasses of Base, and declares four more
' subclasses that add no members. Each method creates its own HttpClient and sends one request. It
' reads the whole response body and either returns a success value or builds an exception through
' ExceptionCls.CreateException from the error JSON or status. In SaruchCls, GetToken logs in with
' username and password. GetUploadUrl and Rupload then send Acc.APIToken as a bearer token, so
' that token must be filled before they are called. StreamangoCls sends the username and token as
' plain form or query fields instead.
Imports System.Net
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Text
Imports Newtonsoft.Json

Public Class SaruchCls

    Inherits Base

#Region "Login"
    ''' <summary>
    ''' Shared, so it can be called without an instance. It posts email and password as a
    ''' URL-encoded form and deserializes the token JSON on HTTP 200. Any other status deserializes
    ''' the body as the error JSON and throws with the HTTP status code.
    ''' </summary>
    Public Overloads Shared Async Function GetToken(ByVal Acc As Account) As Task(Of json.JSON_SaruchGetToken)
        Dim content As HttpContent
        Dim form As New Dictionary(Of String, String)
        With form
            .Add("email", Acc.Username)
            .Add("password", Acc.Password)
        End With
        content = New FormUrlEncodedContent(form)
        Using httpClient = New HttpClient
            Using httpRequest = New HttpRequestMessage
                With httpRequest
                    .Method = HttpMethod.Post
                    .RequestUri = New Uri("https://api.saruch.co/auth/login")
                    .Content = content
                End With
                ' ResponseContentRead buffers the whole body before SendAsync completes, so the
                ' following ReadAsStringAsync reads data already in memory.
                Using httpResponse = Await httpClient.SendAsync(httpRequest, HttpCompletionOption.ResponseContentRead).ConfigureAwait(False)
                    Dim strResponse = Await httpResponse.Content.ReadAsStringAsync()
                    If httpResponse.StatusCode = HttpStatusCode.OK Then
                        Return JsonConvert.DeserializeObject(Of json.JSON_SaruchGetToken)(strResponse, JSONhandler)
                    Else
                        Dim jsError = JsonConvert.DeserializeObject(Of json.JSON_SaruchError)(strResponse, JSONhandler)
                        Throw ExceptionCls.CreateException(jsError._ErrorMessage, httpResponse.StatusCode)
                    End If
                End Using
            End Using
        End Using
    End Function
#End Region
#Region "Upload"
    ''' <summary>
    ''' Only the extension is checked before any network call: "Clip.WMV" lowers to ".wmv" and
    ''' throws. Every other file is declared as video/mp4 whatever its real type. Filesize is sent
    ''' as given, as a form string.
    ''' </summary>
    Public Overrides Async Function GetUploadUrl(Acc As Account, Filename As String, Filesize As String, Optional ByVal FolderID As String = "0") As Task(Of Object)
        Dim APIToken As String = Acc.APIToken
        If IO.Path.GetExtension(Filename).ToLower = ".wmv" Then Throw New Exception("Mime type not allowed")
        Dim content As HttpContent
        Dim form As New Dictionary(Of String, String)
        With form
            .Add("name", Filename)
            .Add("size", Filesize)
            .Add("mime_type", "video/mp4")
        End With
        content = New FormUrlEncodedContent(form)
        Using httpClient = New HttpClient
            ' The bearer header is set on the client rather than the request, so it applies to the
            ' single request this client sends.
            httpClient.DefaultRequestHeaders.Authorization = New AuthenticationHeaderValue("Bearer", APIToken)
            Using httpRequest = New HttpRequestMessage
                With httpRequest
                    .Method = HttpMethod.Post
                    .RequestUri = New Uri("https://api.saruch.co/videos")
                    .Content = content
                End With
                Using httpResponse = Await httpClient.SendAsync(httpRequest, HttpCompletionOption.ResponseContentRead).ConfigureAwait(False)
                    Dim strResponse = Await httpResponse.Content.ReadAsStringAsync()
                    If httpResponse.StatusCode = HttpStatusCode.OK Then
                        Return JsonConvert.DeserializeObject(Of json.JSON_SaruchGetUploadUrl)(strResponse, JSONhandler)
                    Else
                        Dim jsError = JsonConvert.DeserializeObject(Of json.JSON_SaruchError)(strResponse, JSONhandler)
                        ' Unlike GetToken, the error message is passed as both arguments instead
                        ' of the status code.
                        Throw ExceptionCls.CreateException(jsError._ErrorMessage, jsError._ErrorMessage)
                    End If
                End Using
            End Using
        End Using
    End Function

#End Region
#Region "Remote upload"
    ''' <summary>
    ''' All paths go into one JSON field, separated by line feeds. For example, {"a","b"} is sent as
    ''' {"links":"a\nb"}. On HTTP 200 it returns True without reading the body, and any other status
    ''' throws with the parsed error message.
    ''' </summary>
    Public Overrides Async Function Rupload(ByVal Acc As Account, ByVal paths() As String, Optional ByVal FolderID As String = "0") As Task(Of Object)
        Dim APIToken As String = Acc.APIToken
        Using httpClient = New HttpClient
            httpClient.DefaultRequestHeaders.Authorization = New AuthenticationHeaderValue("Bearer", APIToken)
            Using httpRequest = New HttpRequestMessage
                httpRequest.RequestUri = New Uri("https://api.saruch.co/remote-uploads")
                httpRequest.Method = HttpMethod.Post
                Dim o = New With {
                    .links = String.Join(vbLf, paths)
                }
                Dim content = New StringContent(JsonConvert.SerializeObject(o), Encoding.UTF8, "application/json")
                httpRequest.Content = content
                Using httpResponse = Await httpClient.SendAsync(httpRequest, HttpCompletionOption.ResponseContentRead).ConfigureAwait(False)
                    Dim strResponse = Await httpResponse.Content.ReadAsStringAsync()
                    If httpResponse.StatusCode = HttpStatusCode.OK Then
                        Return True
                    Else
                        Dim jsError = JsonConvert.DeserializeObject(Of json.JSON_SaruchError)(strResponse, JSONhandler)
                        Throw ExceptionCls.CreateException(jsError._ErrorMessage, jsError._ErrorMessage)
                    End If
                End Using
            End Using
        End Using
    End Function
#End Region

End Class
''' <summary>
''' Adds nothing to Base, so every call resolves to Base's own members.
''' </summary>
Public Class SmartFileCls

    Inherits Base

End Class
Public Class TeraCloudCls

    Inherits Base

End Class
Public Class StorageMadeEasyCls

    Inherits Base

End Class
Public Class StreamangoCls

    Inherits Base

#Region "Upload"
    ''' <summary>
    ''' Sends the API key and login as query parameters on a GET and returns the upload URL as a
    ''' plain string, not as a deserialized object.
    ''' </summary>
    Public Overrides Async Function GetUploadUrl(ByVal Acc As Account, ByVal Filename As String, ByVal Filesize As String, Optional ByVal FolderID As String = "0") As Task(Of Object)
        Using httpclient = New HttpClient
            Dim url As String = "https://api.fruithosted.net/file/ul"
            Dim form As New Dictionary(Of String, String)
            With form
                .Add("key", Acc.APIToken)
                .Add("login", Acc.Username)
            End With
            Dim Uri = New Uri(url & utilites.AsQueryString(form))
            Using httpResponse = Await httpclient.GetAsync(Uri).ConfigureAwait(False)
                Dim respJSON = Await httpResponse.Content.ReadAsStringAsync()
                If httpResponse.StatusCode = HttpStatusCode.OK Then
                    ' The JSON "status" field is compared to the number 200 through VB's implicit
                    ' string conversion. A body with HTTP 200 but another status is treated as an
                    ' error and its "msg" is thrown.
                    If httpResponse.StatusCode = HttpStatusCode.OK AndAlso Linq.JObject.Parse(respJSON)("status").ToString = 200 Then
                        Return Linq.JObject.Parse(respJSON)("result")("url").ToString
                    Else
                        Dim errMsg As String = Linq.JObject.Parse(respJSON)("msg").ToString
                        Throw ExceptionCls.CreateException(errMsg, errMsg)
                    End If
                Else : Throw ExceptionCls.CreateException(httpResponse.StatusCode, httpResponse.StatusCode)
                End If
            End Using
        End Using
    End Function
#End Region
#Region "RemoteUpload"
    ''' <summary>
    ''' Only paths(0) is used, and it must be JSON text with a "link" property. For example,
    ''' {"link":"…"} sends that link as the "url" form field. Any further paths are ignored.
    ''' </summary>
    Public Overrides Async Function Rupload(ByVal Acc As Account, ByVal paths() As String, Optional ByVal FolderID As String = "0") As Task(Of Object)
        Dim url As String = "https://api.fruithosted.net/remotedl/add"
        Using httpClient = New HttpClient
            Using httpRequest = New HttpRequestMessage
                Dim form As New Dictionary(Of String, String)
                With form
                    .Add("login", Acc.Username)
                    .Add("key", Acc.APIToken)
                    .Add("url", Linq.JObject.Parse(paths(0))("link").ToString)
                End With
                Dim content As HttpContent = New FormUrlEncodedContent(form)
                With httpRequest
                    .RequestUri = New Uri(url)
                    .Method = HttpMethod.Post
                    .Content = content
                End With
                Using httpResponse = Await httpClient.SendAsync(httpRequest, HttpCompletionOption.ResponseContentRead).ConfigureAwait(False)
                    Dim strResponse = Await httpResponse.Content.ReadAsStringAsync()
                    ' The body is deserialized before any status check, so an error response must
                    ' still parse as this JSON shape for the exception to carry its message.
                    Dim JSON = JsonConvert.DeserializeObject(Of json.JSON_VeryStreamRemoteUpload)(strResponse, JSONhandler)
                    ' Success needs both HTTP 200 and a JSON status of 200. Otherwise it throws
                    ' with the parsed error message and the HTTP status code.
                    If httpResponse.StatusCode = HttpStatusCode.OK AndAlso JSON.status = 200 Then
                        Return True
                    Else
                        Throw ExceptionCls.CreateException(JSON._ErrorMessage, httpResponse.StatusCode)
                    End If
                End Using
            End Using
        End Using
    End Function
#End Region
End Class
''' <summary>
''' Like the other empty subclasses, this relies entirely on Base.
''' </summary>
Public Class SwissDiskCls

    Inherits Base

End Class
