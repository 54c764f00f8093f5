' Sends files to Dropbox through its HTTP API v2, authenticating each request with a bearer token
' passed in by the caller. Each shared function builds its own client, posts a JSON body to one
' endpoint and reads the whole response before deciding what to return. SaveUrl asks Dropbox to
' fetch a remote URL into a folder, and CreateSharedLink returns a public link for a stored path.
' Failure bodies that mention error_summary are parsed for their message, and any other failure
' body is returned as raw text.
Option Strict On
Imports System.Windows.Forms
Imports System.Net.Http
Imports System.Net.Http.Formatting
Imports Newtonsoft.Json
Imports System.IO

Public Class DropboxCls

    ' http://stackoverflow.com/questions/32025035/uploading-a-file-from-a-given-url-to-dropbox-using-dropbox-upload-api-without
    Public Shared Async Function SaveUrl(FileURL As String, SavetoPath As String, fileName As String, Token As String) As Task(Of Object)
        Using httpClient As New Base.HttpClient
            httpClient.DefaultRequestHeaders.Authorization = New Headers.AuthenticationHeaderValue("Bearer", Token)
            httpClient.DefaultRequestHeaders.TryAddWithoutValidation("Content-Type", "application/json")

            Dim request As New HttpRequestMessage
            request.RequestUri = New Uri("https://api.dropboxapi.com/2/files/save_url")
            request.Method = HttpMethod.Post

            ' With no name given, the URL's last segment is used, so a URL ending in
            ' /docs/report.pdf saves as report.pdf.
            If String.IsNullOrEmpty(fileName) Then fileName = Path.GetFileName(FileURL)
            ' Trimming trailing slashes avoids a double slash: "/Backups/" gives
            ' "/Backups/report.pdf", and "/" gives "/report.pdf".
            Dim body = New With {.url = FileURL, .path = SavetoPath.TrimEnd("/"c) & "/" & fileName}
            Dim content As New StringContent(JsonConvert.SerializeObject(body), System.Text.Encoding.UTF8, "application/json")
            request.Content = content

            Using Response As HttpResponseMessage = Await httpClient.SendAsync(request, HttpCompletionOption.ResponseContentRead).ConfigureAwait(False)
                Dim responseString As String = Await Response.Content.ReadAsStringAsync

                If Response.IsSuccessStatusCode Then
                    ' Success is a boxed Boolean and failure is a String, so callers tell the
                    ' outcomes apart by the runtime type.
                    Return True
                Else
                    If Not responseString.Contains("error_summary") Then Return responseString
                    Return JsonConvert.DeserializeObject(Of json.JSON_DropboxERRORS)(responseString, Base.JSONhandler).ErrorMessage
                End If
            End Using
        End Using
    End Function

    Public Shared Async Function CreateSharedLink(Path As String, Token As String) As Task(Of String)
        Using httpClient As New Base.HttpClient
            httpClient.DefaultRequestHeaders.Authorization = New Headers.AuthenticationHeaderValue("Bearer", Token)
            httpClient.DefaultRequestHeaders.TryAddWithoutValidation("Content-Type", "application/json")
            Dim body = New With {.path = Path}
            Dim content As HttpContent = New StringContent(JsonConvert.SerializeObject(body), System.Text.Encoding.UTF8, "application/json")
            Dim request As HttpRequestMessage = New HttpRequestMessage
            request.Method = HttpMethod.Post
            request.RequestUri = New Uri("https://api.dropboxapi.com/2/sharing/create_shared_link")
            request.Content = content

            Using Response As HttpResponseMessage = Await httpClient.SendAsync(request, HttpCompletionOption.ResponseContentRead).ConfigureAwait(False)
                Dim responseString As String = Await Response.Content.ReadAsStringAsync

                ' A link and an error message both come back as String, so the caller cannot tell
                ' them apart by type.
                If Response.IsSuccessStatusCode Then
                    Dim reader = JsonConvert.DeserializeObject(Of json.JSON_DropboxShare)(responseString)
                    Return reader.url
                Else
                    If Not responseString.Contains("error_summary") Then Return responseString
                    Return JsonConvert.DeserializeObject(Of json.JSON_DropboxERRORS)(responseString, Base.JSONhandler).ErrorMessage
                End If
            End Using
        End Using
    End Function

End Class
