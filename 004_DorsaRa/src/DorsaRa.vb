' Logs in to a web service and returns a session holding the reply's cookies and a user hash
' scraped from the reply body. It also declares small classes for proxy settings, transfer
' progress and an exception type. GetToken posts the credentials as a form and keeps the handler's
' cookie container, so the returned loginSession carries those cookies along with the hash, email
' and password.
Imports DorsaRa.JSON
Imports System.Net
Imports System.Net.Http
Imports Newtonsoft.Json

Public Class ProxyConfig

    Public Property SetProxi As Boolean
    Public Property ProxiIP As String
    Public Property ProxiPort As String

End Class


Public Class ReportStatus

    Public Property ProgressPercentage As String
    Public Property BytesTransferred As String
    Public Property TotalBytes As String
    Public Property TextStatus As String

    Public Property Finished As Boolean

End Class

Public Class DorsaRaException
    Inherits Exception

    Public Sub New(ByVal errorMessage As String, ByVal errorCode As String)
        MyBase.New(errorMessage)

    End Sub

End Class

Public Class ExceptionCls

    ''' <summary>
    ''' Builds and returns the exception without throwing it, so the caller decides whether to
    ''' throw.
    ''' </summary>
    Public Shared Function CreateException(ByVal errorMesage As String, ByVal errorCode As String) As DorsaRaException
        Return New DorsaRaException(errorMesage, errorCode)
    End Function
End Class

Public Class GetToken

    Public Class loginSession
        Public Property LoginCookies As CookieContainer
        Public Property LoginUHash As String
        Public Property LoginEmail As String
        Public Property LoginPassword As String
    End Class

    Public Shared Async Function GetToken(Email As String, Password As String) As Threading.Tasks.Task(Of loginSession)

        Dim CookieContainer As CookieContainer

        Using Handler As New HttpClientHandler
            Handler.UseCookies = True
            ' Redirects are not followed, so the body read below is the login reply itself rather
            ' than a page it points to.
            Handler.AllowAutoRedirect = False
            Handler.CookieContainer = New CookieContainer
            ' Kept in a local so the cookies set by the login reply can still be read after the
            ' request and handed out in the session.
            CookieContainer = Handler.CookieContainer

            Dim UHashRegexStr As String
            Dim UserInfoResponse As String
            Dim UHash As String
            Dim PostData As Dictionary(Of String, String)

            PostData = New Dictionary(Of String, String)
            PostData.Add("xhr", "xhr")
            PostData.Add("email", Email)
            PostData.Add("password", Password)

            Dim PostDataEncoded = New FormUrlEncodedContent(PostData)

            Using HttpClienRequest = New HttpClient(Handler)
                Dim Response = HttpClienRequest.PostAsync(SiteBase & "/php/login.php", PostDataEncoded).Result
                UserInfoResponse = Await Response.Content.ReadAsStringAsync
            End Using

            'Get Cookies
            Dim Cookies = CookieContainer.GetCookies(New Uri(SiteBase))
            Dim SessID = (From X As Cookie In Cookies.Cast(Of Cookie) Where X.Name = "sess_id" Select X.Value).FirstOrDefault

            'Get User Hash
            UHashRegexStr = "data-user-hash\=\W(?<uhash>\w+)"
            ' The pattern expects data-user-hash= followed by one non-word character such as a
            ' quote, and captures the word characters after it. Because the only group is named,
            ' Groups(1) is that group. When nothing matches, UHash becomes an empty string rather
            ' than raising an error.
            Dim match As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(UserInfoResponse, UHashRegexStr)
            UHash = match.Groups(1).Value

            Return New loginSession With {
                .LoginCookies = CookieContainer,
                .LoginUHash = UHash,
                .LoginEmail = Email,
                .LoginPassword = Password
            }

        End Using

    End Function

End Class
