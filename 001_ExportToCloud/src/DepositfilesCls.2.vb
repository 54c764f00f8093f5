' Wraps three depositfiles.com API calls, each sent as an HTTP GET whose parameters are appended
' to the URL as a query string. Login turns credentials into a token, which GetUploadUrl and
' RemoteUpload need, so Login must succeed first. Each method creates and disposes its own
' Base.HttpClient, reads the reply as text and parses it with Base.JSONhandler.
Imports System.Net.Http, System.IO, System.Threading, System.Text.RegularExpressions, Newtonsoft

Partial Public Class DepositfilesCls
    Public Shared Async Function Login(ByVal user As String, ByVal pass As String) As Task(Of String)
        Dim query As New Dictionary(Of String, String)
        query.Add("login", user)
        ' The login and password travel in the URL query string, not in a request body.
        query.Add("password", pass)

        Using Client As New Base.HttpClient
            Dim uri = New Uri("https://depositfiles.com/api/user/login" & utilites.AsQueryString(query))
            Using resp = Await Client.GetAsync(uri).ConfigureAwait(False)
                Dim content As String = Await resp.Content.ReadAsStringAsync()
                Dim result As json.JSON_DepositfilesGetToken = Newtonsoft.Json.JsonConvert.DeserializeObject(Of json.JSON_DepositfilesGetToken)(content, Base.JSONhandler)
                ' Success depends on the JSON status field being "OK", not on the HTTP code;
                ' otherwise the error message and response status code go into a thrown exception.
                If result.status = "OK" Then Return result.data.token Else Throw ExceptionCls.CreateException(result._ErrorMessage, CStr(resp.StatusCode))
            End Using
        End Using
    End Function
    Public Shared Async Function GetUploadUrl(ByVal token As String) As Task(Of String)
        Dim query As New Dictionary(Of String, String)
        query.Add("token", token)

        Using Client As New Base.HttpClient
            Dim uri = New Uri("https://depositfiles.com/api/upload/regular" & utilites.AsQueryString(query))
            Using resp = Await Client.GetAsync(uri).ConfigureAwait(False)
                Dim content As String = Await resp.Content.ReadAsStringAsync()
                Dim result As json.JSON_DepositfilesGetUploadUrl = Newtonsoft.Json.JsonConvert.DeserializeObject(Of json.JSON_DepositfilesGetUploadUrl)(content, Base.JSONhandler)
                ' On success only the upload address is returned; the caller is left to send the
                ' file there.
                If result.status = "OK" Then Return result.data.upload_url Else Throw ExceptionCls.CreateException(result._ErrorMessage, CStr(resp.StatusCode))
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Copy a file from the URL specified to a user's storage in Depositfiles.com
    ''' </summary>
    Public Shared Async Function RemoteUpload(ByVal token As String, ByVal url As String) As Task(Of Object)
        Dim query As New Dictionary(Of String, String)
        query.Add("token", token)
        query.Add("url", url)

        Using Client As New Base.HttpClient
            Dim uri = New Uri("https://depositfiles.com/api/upload/remote/add" & utilites.AsQueryString(query))
            Using resp = Await Client.GetAsync(uri).ConfigureAwait(False)
                Dim content As String = Await resp.Content.ReadAsStringAsync()
                ' Unlike the other methods, this one checks the HTTP status, not the JSON body,
                ' and returns a Boolean True boxed as Object.
                If resp.StatusCode = Net.HttpStatusCode.OK Then Return True
                ' A non-200 reply yields the error message string instead, so callers must test
                ' the runtime type of the result.
                Return Newtonsoft.Json.JsonConvert.DeserializeObject(Of json.JSON_DepositfilesError)(content, Base.JSONhandler)._ErrorMessage
            End Using
        End Using
    End Function
End Class
