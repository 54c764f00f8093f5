' Shortens a long URL through the Bitly v3 shorten endpoint and returns the short link, or the
' original URL when the service replies with an error. JSONbitly and Result are the shapes the
' success reply is deserialized into.
Imports System.Net.Http
Public Class _AddUrls
    Dim http As HttpClient
    Dim MY_URL As String

    Private Async Sub _AddUrls_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub

    Private Shared Async Function POST_Create_ShortLink(longUrl As String) As Task(Of String)
        ' The base address comes from the BITLY_BASE environment variable when it is set. The long
        ' URL is escaped so characters such as & or ? in it cannot split the query string.
        Dim pageUrl As String = $"{If(Environment.GetEnvironmentVariable("BITLY_BASE"), "https://api-ssl.bitly.com")}/v3/shorten?access_token=YOUR_BITLY_ACCESS_TOKEN&longUrl={Uri.EscapeDataString(longUrl)}"
        ' Each call creates and disposes its own client.
        Using client = New HttpClient()
            Using resp As HttpResponseMessage = Await client.GetAsync(pageUrl)
                Dim JsonResponse = Await resp.Content.ReadAsStringAsync
                ' An error reply (a status_code other than 200) has an empty "data" array and its reason in
                ' status_txt; the reason is shown and the line keeps its long link.
                Dim Reply = Newtonsoft.Json.Linq.JObject.Parse(JsonResponse)
                If Reply.Value(Of Integer)("status_code") <> 200 Then MsgBox(Reply.Value(Of String)("status_txt")) : Return longUrl
                ' Json.NET matches property names case-insensitively by default, so "data" and
                ' "url" in the reply fill Data and Url.
                Dim objtext = Reply.ToObject(Of JSONbitly)()
                Return objtext.Data.Url
            End Using
        End Using
    End Function

    Public Class JSONbitly
        Public Property Data() As Result
            Get
                Return m_Data
            End Get
            Set(value As Result)
                m_Data = Value
            End Set
        End Property
        Private m_Data As Result
    End Class

    Public Class Result
        Public Property Url() As String
            Get
                Return m_Url
            End Get
            Set(value As String)
                m_Url = Value
            End Set
        End Property
        Private m_Url As String
    End Class
End Class
