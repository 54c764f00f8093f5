' Requests read-only link sharing for a Zoho document through the docs API, with the auth token
' passed in the query string rather than a header. The response is a JSON array read at fixed
' positions: success takes the permaLink from the third entry, failure takes the message from the
' second and throws it.
Imports System.Collections.Generic
Imports System.Net.Http
Imports System.Threading.Tasks
Imports Newtonsoft.Json.Linq
Partial Public Class ZohoCls

    Public Shared Async Function GetSharedLink(tok As String, docid As String) As Task(Of String)

        Dim query = New Dictionary(Of String, String)()
        query.Add("scope", "docsapi")
        query.Add("authtoken", tok)
        query.Add("docid", docid)
        query.Add("visibility", "linkshare")
        query.Add("permission", "readonly")

        Using con = New Base.HttpClient()
            Dim req = New HttpRequestMessage()
            req.RequestUri = New Uri("https://apidocs.zoho.com/files/v1/share/visibility" + utilites.AsQueryString(query))
            req.Method = HttpMethod.Post
            ' The request has no body; every argument travels in the URL built above.
            Using response = Await con.SendAsync(req, Net.Http.HttpCompletionOption.ResponseContentRead).ConfigureAwait(False)
                Dim res As String = Await response.Content.ReadAsStringAsync()
                If response.IsSuccessStatusCode Then
                    Return JObject.Parse(res)("response")(2)("result")(0)("permaLink").ToString()
                Else
                    Dim ms = JObject.Parse(res)("response")(1)("message").ToString()
                    Throw ExceptionCls.CreateException(ms, response.StatusCode)
                End If
            End Using
        End Using

    End Function
End Class
