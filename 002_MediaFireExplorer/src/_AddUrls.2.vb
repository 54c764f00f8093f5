Imports Newtonsoft.Json

Imports System.Net.Http.Headers
Imports System.Net.Http



Partial Public Class _AddUrls
    Inherits System.Windows.Forms.Form

    Private Async Sub B_Start_Click(sender As Object, e As EventArgs)
        If Me.CB_Shorten.Checked Then
            ' The bound is read once. Lines are shortened one at a time, each call awaited before
            ' the next.
            For i = 0 To Me.T_UrlsLines.Lines.Count - 1
                ' Lines returns a copy, so the edited array is written back for the change to
                ' show.
                Dim urls = Me.T_UrlsLines.Lines
                ' Blank lines are left as they are.
                If Not String.IsNullOrEmpty(urls(i)) Then
                    urls(i) = Await POST_Create_ShortLink(urls(i))
                    Me.T_UrlsLines.Lines = urls
                End If

            Next
        End If
    End Sub
    Private Shared Async Function POST_Create_ShortLink(va_Url As String) As Task(Of String)
        ' The long URL is escaped as a query value, so its own ? and & don't split the request.
        Dim requestUrl As String = String.Format("https://api-ssl.bitly.com/v3/shorten?access_token=YOUR_BITLY_ACCESS_TOKEN&longUrl={0}", Uri.EscapeDataString(va_Url))
        Using PostHttp = New HttpClient
            Using resp As HttpResponseMessage = Await PostHttp.GetAsync(requestUrl)
                Using content As HttpContent = resp.Content()

                    Dim resptext As String
                    Dim text = Await content.ReadAsStringAsync
                    resptext = text
                    Dim re = JsonConvert.DeserializeObject(Of JSONbitly)(resptext)
                    Return re.Data.Url

                End Using
            End Using
        End Using

    End Function
End Class
