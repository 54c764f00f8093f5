' Sends a DELETE to the MagentaCLOUD v2 search endpoint with FilenameExtension appended to the
' path and the token in a "Token" Authorization header. Any non-success status throws
' HttpRequestException from EnsureSuccessStatusCode.
Imports System.Net
Imports System.Net.Http
Imports System.Net.Http.Formatting
Imports System.Net.Http.Headers
Imports System.Security.Cryptography
Imports CloudAPIs

Partial Public Class MagentaCLOUDCls

    Public Shared Async Function _DeleteSearch(ByVal AccessToken As String) As Task

        Using httpclient As New Base.HttpClient
            Dim response As HttpResponseMessage

            httpclient.DefaultRequestHeaders.Add("Authorization", "Token " + AccessToken)
            response = Await httpclient.DeleteAsync($"https://magentacloud.de/api/v2/search/" & FilenameExtension).ConfigureAwait(False)
            response.EnsureSuccessStatusCode()

        End Using

    End Function

End Class
