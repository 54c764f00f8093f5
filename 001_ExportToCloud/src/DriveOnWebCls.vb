' Creates an HTTP client and a GET request to the web app's areas endpoint, and disposes both when
' the Using block ends.
Imports System.Net.Http

Public Class DriveOnWebCls

    Public Shared Async Function GetAreas(User As String, Password As String) As Task(Of json.JSON_IsrvGetAreas)


        Using httpClient As New Base.HttpClient,
                    request = New HttpRequestMessage(HttpMethod.Get, New Uri("https://dracoon.team/driveonweb/api/webapp/areas"))


        End Using
    End Function


End Class
