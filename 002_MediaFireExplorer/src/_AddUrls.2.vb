' When shortening is on, each non-empty line of the URL box is replaced in turn by the shortened
' link that POST_Create_ShortLink returns.
Imports Newtonsoft.Json

Imports System.Net.Http.Headers
Imports System.Net.Http



Partial Public Class _AddUrls
    Inherits System.Windows.Forms.Form

    Private Async Sub B_Start_Click(sender As Object, e As EventArgs) Handles B_Start.Click
        If Me.CB_Shorten.Checked Then
            For i = 0 To Me.T_UrlsLines.Lines.Count - 1
                ' TextBox.Lines returns a copy, so the changed array must be assigned back.
                Dim urls = Me.T_UrlsLines.Lines
                If Not String.IsNullOrEmpty(urls(i)) Then
                    urls(i) = Await POST_Create_ShortLink(urls(i))
                    Me.T_UrlsLines.Lines = urls
                End If

            Next
        End If
    End Sub
End Class
