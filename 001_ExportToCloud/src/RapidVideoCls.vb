' Calls the RapidVideo v2 API with POST requests, passing the login and key, plus any other
' inputs, as query-string parameters. Each call opens and disposes its own client. GetAccountInfo
' returns the account's user id and throws on failure. ImportFromUrl queues a remote download of a
' URL and reports failure by returning the error message instead of throwing. Both methods judge
' success from a status field in the JSON body, not from the HTTP status code.
Imports Base
Imports System.Net.Http
Imports System.Net.Http.Formatting
Imports Newtonsoft.Json

Partial Public Class RapidVideoCls


    Public Shared Async Function GetAccountInfo(login As String, key As String) As Task(Of String)
        Using client As New Base.HttpClient
            Dim r As New Http.HttpRequestMessage
            Dim senddata As New Dictionary(Of String, String) From {{"login", login}, {"key", key}}
            r.RequestUri = New Uri("https://api.rapidvideo.com/v2/account/info" & utilites.AsQueryString(senddata))
            r.Method = HttpMethod.Post
            Using hrespond As Http.HttpResponseMessage = Await client.SendAsync(r, HttpCompletionOption.ResponseContentRead).ConfigureAwait(False)
                Dim re As String = Await hrespond.Content.ReadAsStringAsync
                Dim info As json.JSON_RapidVideoUserInfo = JsonConvert.DeserializeObject(Of json.JSON_RapidVideoUserInfo)(re, Base.JSONhandler)
                ' The numeric status comes from the body, so a reply with HTTP 200 but another
                ' body status still throws, with the HTTP code attached to the exception.
                If info.status = 200 Then
                    Return info.result.user_id
                Else
                    Throw ExceptionCls.CreateException(info._ErrorMessage, hrespond.StatusCode)
                End If
            End Using
        End Using
    End Function

    Public Shared Async Function ImportFromUrl(login As String, key As String, url As String) As Task(Of Object)
        Using client As New Base.HttpClient

            Dim senddata As New Dictionary(Of String, String)
            senddata.Add("login", login)
            senddata.Add("key", key)
            senddata.Add("url", url)


            Dim r As New Http.HttpRequestMessage
            r.RequestUri = New Uri("https://api.rapidvideo.com/v2/remotedl/add" & utilites.AsQueryString(senddata))
            r.Method = HttpMethod.Post
            Using hrespond As Http.HttpResponseMessage = Await client.SendAsync(r, HttpCompletionOption.ResponseContentRead).ConfigureAwait(False)
                Dim re As String = Await hrespond.Content.ReadAsStringAsync
                Dim resp As json.JSON_RapidVideoRemoteUpload = JsonConvert.DeserializeObject(Of json.JSON_RapidVideoRemoteUpload)(re, Base.JSONhandler)
                ' Here status is compared with the text "OK", not a number. The Object result is
                ' either Boolean True or the error message String, so callers must check its type.
                If resp.status = "OK" Then
                    Return True
                Else
                    Return resp._ErrorMessage
                End If
            End Using
        End Using
    End Function

End Class
