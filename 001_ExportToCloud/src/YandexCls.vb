''' <summary>
''' Builds the browser address that starts Yandex OAuth sign-in and asks for a token to come back
''' directly, for the given client ID.
''' </summary>
Public Class YandexCls

    Public Shared Function Get_Token(ClientID As String) As String
        Dim query As Dictionary(Of String, String)
        Dim authUrl As String = "https://oauth.yandex.com/authorize"
        query = New Dictionary(Of String, String)
        query.Add("response_type", "token")
        query.Add("client_id", ClientID)
        query.Add("device_name", "ISisYandexSDK")
        query.Add("display", "popup")
        query.Add("force_confirm", "false")
        ' The whole address is lower-cased, so the client ID and any escaped characters also reach
        ' Yandex in lower case.
        Return (authUrl & utilites.AsQueryString(query)).ToLower()
    End Function

End Class
