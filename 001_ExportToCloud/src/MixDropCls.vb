' Asks the MixDrop API to fetch a file from a URL by sending email, key and url as query
' parameters of a single GET request. The reply is deserialized into the result model whatever its
' HTTP status, so the caller must inspect the returned object to judge success.
Imports System.Net.Http
Imports Newtonsoft.Json
Imports CloudsLoginAPI

Public Class MixDropCls

    Public Shared Async Function POST_MixDropRemoteUpload(email_Str As String, key_Str As String, url As String) As Task(Of json.JSON_MixDropRemoteUpload)

        Dim JSON_Result As String
        Dim JSON_Met As json.JSON_MixDropRemoteUpload
        Dim Values As New Dictionary(Of String, String)
        Values.Add("email", email_Str)
        Values.Add("key", key_Str)
        Values.Add("url", url)

        Using Client As New Base.HttpClient
            Dim Uri As New Uri("https://api.mixdrop.co/remoteupload" & utilites.AsQueryString(Values))
            Using Response As HttpResponseMessage = Await Client.GetAsync(Uri).ConfigureAwait(False)
                JSON_Result = Await Response.Content.ReadAsStringAsync
                JSON_Met = JsonConvert.DeserializeObject(Of json.JSON_MixDropRemoteUpload)(JSON_Result, JSONhandler)
            End Using
        End Using

        Return JSON_Met
    End Function
End Class
