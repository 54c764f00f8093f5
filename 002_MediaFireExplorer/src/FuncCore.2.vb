' Shortens a URL by calling a TinyURL-style create endpoint over HTTP GET and returning the raw
' response body as text.
Imports MediaFire_Explorer.MainForm
Imports System.Net

Partial Public Class FuncCore

    Public Async Function GetTinyUrl(ByVal Url As String) As Task(Of String)

        Dim wReq As HttpWebRequest

        wReq = WebRequest.Create(String.Format("{1}/api-create.php?url={0}", WebUtility.UrlEncode(Url), If(Environment.GetEnvironmentVariable("TINYURL_BASE"), "http://tinyurl.com")))
        wReq.PreAuthenticate = True
        wReq.Method = "GET"
        wReq.ContentType = "application/json"

        Using wResp As HttpWebResponse = Await wReq.GetResponseAsync

            Using rS = New System.IO.StreamReader(wResp.GetResponseStream)

                Return Await rS.ReadToEndAsync

            End Using

        End Using

    End Function

End Class
