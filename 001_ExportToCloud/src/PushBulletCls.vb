' Requests an upload slot for a named file from the Pushbullet API and returns the parsed reply.
' The function opens its own client, authenticates with the token in the Access-Token header, and
' sends the file name and MIME type as a JSON body. A non-OK reply is turned into an exception
' that carries the service's error message and the HTTP status.
Imports Base
Imports System.Net
Imports System.Net.Http
Imports System.Net.Http.Formatting
Imports System.IO
Imports System.Text
Imports Newtonsoft.Json

Partial Public Class PushBulletCls

    Shared Async Function UploadFile(token As String, filename As String, fileMime As String) As Task(Of ExportToCloud.json.JSON_PushBulletGetUploaadUrl)
        Using client As New Base.HttpClient
            client.DefaultRequestHeaders.Add("Access-Token", token)
            Using req As New Net.Http.HttpRequestMessage
            req.Method = HttpMethod.Post
            req.RequestUri = New Uri("https://api.pushbullet.com/v2/upload-request")
            ' The anonymous type's property names become the JSON keys sent, giving
            ' {"file_name":…,"file_type":…}, so renaming them changes the request body.
            Dim c As New Net.Http.StringContent(JsonConvert.SerializeObject(New With {.file_name = filename, .file_type = fileMime}), Encoding.UTF8, "application/json")
            req.Content = c
            Using resp As Http.HttpResponseMessage = Await client.SendAsync(req, HttpCompletionOption.ResponseContentRead).ConfigureAwait(False)
            Dim re As String = Await resp.Content.ReadAsStringAsync
            If resp.StatusCode = HttpStatusCode.OK Then
                Return JsonConvert.DeserializeObject(Of ExportToCloud.json.JSON_PushBulletGetUploaadUrl)(re, Base.JSONhandler)

            Else
                Dim Err As String = Newtonsoft.Json.Linq.JObject.Parse(re).Item("error").Item("message").ToString
                Throw ExceptionCls.CreateException(Err, resp.StatusCode)
            End If
            End Using
            End Using
        End Using
    End Function

End Class
