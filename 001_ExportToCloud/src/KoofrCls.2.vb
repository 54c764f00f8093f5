' Sends a GET to a Koofr files/put endpoint with a bearer token and an empty target path and name.
' EnsureSuccessStatusCode throws HttpRequestException on any non-success status; the response body
' is never read.
Imports System.Net
Imports System.Net.Http
Imports System.Net.Http.Formatting
Imports System.Net.Http.Headers
Imports System.Security.Cryptography
Imports CloudAPIs

Public Class KoofrCls

    Public Shared Async Function _GetDatacenter(ByVal AccessToken As String) As Task

        Using httpclient As New Base.HttpClient
            Dim response As HttpResponseMessage

            httpclient.DefaultRequestHeaders.Add("Authorization", $"Bearer {AccessToken}")
            response = Await httpclient.GetAsync($"[ApiUrl]/content/api/v1/files/put?targetPath=&targetName=&overwrite=false&info=true").ConfigureAwait(False)
            response.EnsureSuccessStatusCode()

        End Using

    End Function
End Class
