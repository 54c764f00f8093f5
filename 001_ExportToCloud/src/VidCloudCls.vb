' Calls the VidCloud API for two operations: getting an upload address and queuing a remote-URL
' download. Login, key and URL go as query-string parameters on GET requests rather than in a form
' body. Success is judged from the status field in the JSON reply.
Imports System.Net.Http
Imports System.Net.Http.Formatting
Imports Newtonsoft.Json
Imports Base
Imports ExportToCloud.json

Public Class VidCloudCls
    Private Const URL_UPLOAD_GET As String = "https://api.vidcloud.co/v1/file/upload"
    Private Const URL_REMOTE_UPLOAD As String = "https://api.vidcloud.co/v1/remotedl/add"

    Public Shared Async Function GetUploadUrl(login As String, key As String) As Task(Of String)
        Dim paramers = New Dictionary(Of String, String)
        paramers.Add("login", login)
        paramers.Add("key", key)

        Using client = New Base.HttpClient()
            ' The query string is joined straight onto the endpoint constant, with no separator
            ' added here. The upload address sits one level deeper than in the VeryStream reply,
            ' under result.data.
            Using Responce = Await client.GetAsync(New Uri(URL_UPLOAD_GET & paramers.AsQueryString)).ConfigureAwait(False)
                Dim ResponceBody As String = Await Responce.Content.ReadAsStringAsync

                Dim de = JsonConvert.DeserializeObject(Of JSON_VidCloudGetUploadUrl)(ResponceBody)
                If de.status = 200 Then
                    Return de.result.data.url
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

        Using client = New Base.HttpClient()
            Using Responce = Await client.GetAsync(New Uri(URL_REMOTE_UPLOAD & Request.AsQueryString())).ConfigureAwait(False)
                Dim ResponceBody As String = Await Responce.Content.ReadAsStringAsync
                ' Only this method checks the HTTP status first. A non-OK reply throws with its
                ' reason phrase and is never deserialized, so an error body that is not JSON never
                ' reaches the parser.
                If Responce.StatusCode = Net.HttpStatusCode.OK Then
                    Dim de = JsonConvert.DeserializeObject(Of JSON_VidCloudRemoteUpload)(ResponceBody, JSONhandler)
                    If de.status = 200 Then
                        ' Returns a boxed True, and both failure paths throw instead.
                        Return True
                    Else
                        Throw CreateException(de._ErrorMessage, Responce.StatusCode)
                    End If
                Else
                    Throw CreateException(Responce.ReasonPhrase, Responce.StatusCode)
                End If
            End Using
        End Using
    End Function
End Class 'API documentation https://vidcloud.co/site/api
