' Wraps the ddl.to HTTP API for getting an upload server address and for queuing an upload from a
' remote URL. Each call puts the API key, plus the URL where needed, into a query string with
' utilites.AsQueryString. It then sends a GET through a new Base.HttpClient and deserializes the
' JSON reply. A status field of 200 in the body counts as success, and any other value raises an
' exception built from the body's error message and the HTTP status code. Direct file upload is
' not offered.
Imports System.Net.Http
Imports System.Web
Imports Newtonsoft.Json
Public Class DDLtoCls
    Public Shadows Async Function Get_uploadUrl(key As String) As Task(Of String)

        Dim parameters As New Dictionary(Of String, String)
        parameters.Add("key", key)


        Using client = New Base.HttpClient

            Dim request As New Uri("https://ddl.to/api/upload/server" + utilites.AsQueryString(parameters))

            Using Response = Await client.GetAsync(request).ConfigureAwait(False)
                Dim responseBodyAsText As String = Await Response.Content.ReadAsStringAsync().ConfigureAwait(False)
                Dim data As json.JSON_DDLtoGetUploadUrl = Newtonsoft.Json.JsonConvert.DeserializeObject(Of json.JSON_DDLtoGetUploadUrl)(responseBodyAsText, Base.JSONhandler)


                ' Success is judged by the status field inside the JSON body, not by the HTTP
                ' status code, so an HTTP 200 reply whose body reports another status still
                ' throws.
                If data.status = 200 Then
                    Return data.UploadUrl
                End If

                Throw ExceptionCls.CreateException(data._ErrorMessage, Response.StatusCode)

            End Using
        End Using

    End Function

    Public Shadows Async Function Upload_file(key As String, file_path As String, uploadUrl As String) As Task(Of String)
        ' Always throws ExceptionCls.NotAvailableEX and makes no request.
        Throw ExceptionCls.NotAvailableEX
    End Function

    Public Shadows Async Function Remote_upload(key As String, url As String) As Task(Of json.JSON_DDLtoRemoteUpload)

        Dim parameters As New Dictionary(Of String, String)
        parameters.Add("key", key)
        parameters.Add("url", url)

        Using client = New Base.HttpClient

            Dim request As New Uri("https://ddl.to/api/upload/url" + utilites.AsQueryString(parameters))

            Using Response = Await client.GetAsync(request).ConfigureAwait(False)
                Dim responseBodyAsText As String = Await Response.Content.ReadAsStringAsync().ConfigureAwait(False)
                Dim data = Newtonsoft.Json.JsonConvert.DeserializeObject(Of json.JSON_DDLtoRemoteUpload)(responseBodyAsText)

                If data.status = 200 Then
                    ' Success is set here, after deserialization, so callers can test the flag; a
                    ' failed request never returns an object because it throws instead.
                    data.Success = True
                    Return data
                End If

                Throw ExceptionCls.CreateException(data._ErrorMessage, Response.StatusCode)

                End Using
        End Using
    End Function


End Class
