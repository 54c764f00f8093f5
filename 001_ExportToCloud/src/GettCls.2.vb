' Talks to the Ge.tt REST API. _GetAccessToken logs in with email, password and API key and
' returns an access token, which the other two methods pass as a query parameter.
' GET_GetUploadUrlAndShareName first awaits GET_GetShareName to create a share, then posts the
' filename to that share's create endpoint and returns the deserialized upload details. Each call
' builds its own HttpClient and reads the whole body before checking the status. Failures are
' parsed as JSON and turned into exceptions through ExceptionCls.CreateException.
Imports System.Net
Imports System.Net.Http
Imports System.Net.Http.Formatting
Imports System.Net.Http.Headers
Imports System.Security.Cryptography
Imports System.Text
Imports CloudsLoginAPI
Imports Newtonsoft.Json

Partial Public Class GettCls

    Public Shared Async Function _GetAccessToken(ByVal client_id As String, ByVal username As String, ByVal password As String) As Task(Of String)


        ' The anonymous type's member names become the JSON keys, so the API key travels as apikey
        ' beside email and password.
        Dim Args = New With {.email = username, .password = password, .apikey = client_id}
        Dim JSONArgs As String = JsonConvert.SerializeObject(Args)
        Dim content = New StringContent(JSONArgs, System.Text.Encoding.UTF8, "application/json")

        Using httpclient As New Base.HttpClient
            Dim response As HttpResponseMessage
            Dim result As String

            httpclient.DefaultRequestHeaders.Accept.Add(New MediaTypeWithQualityHeaderValue("application/json"))

            Dim _request As New HttpRequestMessage With {.Content = content, .RequestUri = New Uri("https://api.ge.tt/1/users/login"), .Method = HttpMethod.Post}
            response = Await httpclient.SendAsync(_request, HttpCompletionOption.ResponseContentRead).ConfigureAwait(False)

            Using response
                result = Await response.Content.ReadAsStringAsync

                ' Only 200 counts as success here, and any other status takes the error branch,
                ' where the body must deserialize as JSON_GettError.
                If response.StatusCode = HttpStatusCode.OK Then
                    Dim JSONObj = JsonConvert.DeserializeObject(Of json.JSON_GettGet1DayToken)(result, Base.JSONhandler)
                    ' Only the accesstoken field is returned to the caller; the rest of the login
                    ' response is dropped.
                    Return JSONObj.accesstoken
                Else
                    Dim _error As json.JSON_GettError = JsonConvert.DeserializeObject(Of json.JSON_GettError)(result, Base.JSONhandler)
                    Throw ExceptionCls.CreateException(_error._ErrorMessage, response.StatusCode)
                End If

            End Using
        End Using

    End Function


#Region "Download"

    Public Shared Async Function GET_GetUploadUrlAndShareName(ByVal accesstoken As String, ByVal filename As String) As Task(Of json.JSON_GettGetUploadUrl)

        ' A new share is created on every call, so each file gets its own share.
        Dim Sharename As json.JSON_GettGetShareName = Await GettCls.GET_GetShareName(accesstoken)
        Dim importShare As String = Sharename.sharename

        ' New With {filename} infers the member name from the variable, giving a body such as
        ' {"filename":"a.txt"}.
        Dim JSONArgs As String = JsonConvert.SerializeObject(New With {filename})
        Dim content = New StringContent(JSONArgs, System.Text.Encoding.UTF8, "application/json")

        Using httpclient As New Base.HttpClient
            Dim response As HttpResponseMessage
            Dim result As String

            Dim _request As New HttpRequestMessage With {.Method = HttpMethod.Post, .Content = content}
            ' The token travels in the query string rather than a header, and the share name from
            ' the previous step picks the target share.
            _request.RequestUri = New Uri($"https://api.ge.tt/1/files/{importShare}/create?accesstoken={accesstoken}")

            response = Await httpclient.SendAsync(_request, HttpCompletionOption.ResponseContentRead).ConfigureAwait(False)
            Using response
                result = Await response.Content.ReadAsStringAsync

                ' Unlike the login call, both 200 and 201 are accepted here.
                If response.StatusCode = HttpStatusCode.OK Or response.StatusCode = HttpStatusCode.Created Then
                    Return JsonConvert.DeserializeObject(Of json.JSON_GettGetUploadUrl)(result, Base.JSONhandler)
                Else
                    Dim _error As json.JSON_GettError = JsonConvert.DeserializeObject(Of json.JSON_GettError)(result, Base.JSONhandler)
                    Throw ExceptionCls.CreateException(_error._ErrorMessage, response.StatusCode)
                End If

            End Using
        End Using

    End Function


    Public Shared Async Function GET_GetShareName(ByVal accesstoken As String) As Task(Of json.JSON_GettGetShareName)

        Using httpclient As New Base.HttpClient
            Dim response As HttpResponseMessage
            Dim result As String

            ' No content is attached; the share is created from the token alone.
            Dim _request As New HttpRequestMessage With {.Method = HttpMethod.Post}
            _request.RequestUri = New Uri($"https://api.ge.tt/1/shares/create?accesstoken={accesstoken}")

            response = Await httpclient.SendAsync(_request, HttpCompletionOption.ResponseContentRead).ConfigureAwait(False)
            Using response
                result = Await response.Content.ReadAsStringAsync
                ' The body is parsed before the status check so the same object supplies
                ' _ErrorMessage on failure; a body that is not JSON makes the deserializer throw
                ' here instead.
                Dim JSONObj = JsonConvert.DeserializeObject(Of json.JSON_GettGetShareName)(result, Base.JSONhandler)

                If response.StatusCode = HttpStatusCode.OK Or response.StatusCode = HttpStatusCode.Created Then
                    Return JSONObj
                Else
                    Throw ExceptionCls.CreateException(JSONObj._ErrorMessage, response.StatusCode)
                End If

            End Using
        End Using

    End Function
#End Region '/Download

End Class
