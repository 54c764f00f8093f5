' Calls two VeryStream API endpoints, each sending the account login and key as a URL-encoded form
' POST body. One endpoint asks for an address to upload a file to, and the other queues a
' server-side download of a remote URL. Both read the whole reply, deserialize its JSON and judge
' success by the status field in the body, not by the HTTP status code.
Imports System.Net.Http
Imports System.Net.Http.Formatting
Imports Newtonsoft.Json
Imports Base
Imports ExportToCloud.json

Partial Public Class VeryStreamCls
    Private Const URL_UPLOAD_GET As String = "https://api.verystream.com/file/ul"
    Private Const URL_REMOTEUPLOAD As String = "https://api.verystream.com/remotedl/add"

    ''' <summary>
    ''' Returns the address found at result.url of the reply, for the caller to use for the actual
    ''' upload. A body status other than 200 throws an exception built from the server's message and
    ''' the HTTP status code.
    ''' </summary>
    Public Shared Async Function GetUploadUrl(login As String, key As String) As Task(Of String)
        Dim Request = New Dictionary(Of String, String)
        Request.Add("login", login)
        Request.Add("key", key)
        Dim content As New FormUrlEncodedContent(Request)

        Using client = New Base.HttpClient()
            ' ResponseContentRead buffers the full body before SendAsync completes, so the
            ' following read does not wait on the network.
            Using Responce = Await client.SendAsync(New HttpRequestMessage With {.RequestUri = New Uri(URL_UPLOAD_GET), .Method = HttpMethod.Post, .Content = content}, HttpCompletionOption.ResponseContentRead).ConfigureAwait(False)
                Dim ResponceBody As String = Await Responce.Content.ReadAsStringAsync
                Dim de = JsonConvert.DeserializeObject(Of JSON_VeryStreamGetUploadUrl)(ResponceBody)
                If de.status = 200 Then
                    Return de.result.url
                Else
                    Throw CreateException(de._ErrorMessage, Responce.StatusCode)
                End If
            End Using
        End Using
    End Function

    Public Shared Async Function RemoteUpload(login As String, key As String, url As String) As Task(Of Object)
        Dim Request = New Dictionary(Of String, String)
        Request.Add("login", login)
        Request.Add("key", key)
        Request.Add("url", url)
        Dim content As New FormUrlEncodedContent(Request)

        Using client = New Base.HttpClient()
            Using Responce = Await client.SendAsync(New HttpRequestMessage With {.RequestUri = New Uri(URL_REMOTEUPLOAD), .Method = HttpMethod.Post, .Content = content}, HttpCompletionOption.ResponseContentRead).ConfigureAwait(False)
                Dim ResponceBody As String = Await Responce.Content.ReadAsStringAsync
                ' Unlike GetUploadUrl, this call passes JSONhandler as serializer settings.
                Dim de = JsonConvert.DeserializeObject(Of JSON_VeryStreamRemoteUpload)(ResponceBody, JSONhandler)
                If de.status = 200 Then
                    ' Success comes back as a boxed True, and every non-200 body status throws, so
                    ' callers never receive False.
                    Return True
                Else
                    Throw CreateException(de._ErrorMessage, Responce.StatusCode)
                End If
            End Using
        End Using
    End Function
End Class
