' Calls the JetLoad v2 API with the API key in the URL path: _GetUploadFile fetches upload
' details, and _RemoteUploadFile asks the service to fetch a file from a link. Both judge success
' by the status field inside the JSON body, not by the HTTP status code.
Imports System.Net.Http
Imports System.Net.Http.Formatting
Imports System.Net.Http.Headers
Imports System.Security.Cryptography
Imports CloudAPIs
Imports Newtonsoft.Json

Partial Public Class JetLoadCls

    Public Shared Async Function _GetUploadFile(ByVal apikey As String) As Task(Of json.JSON_JetLoadGetUploadUrl)


        Using httpclient As New Base.HttpClient
            Dim response As HttpResponseMessage


            response = Await httpclient.GetAsync(New Uri($"https://jetload.net/api/v2/upload/{apikey}")).ConfigureAwait(False)
            Using response
                Dim result As String = Await response.Content.ReadAsStringAsync
                Dim JSONObj As json.JSON_JetLoadGetUploadUrl = JsonConvert.DeserializeObject(Of json.JSON_JetLoadGetUploadUrl)(result, Base.JSONhandler)

                ' A body status of 200 returns the whole object; otherwise the HTTP code goes into
                ' the exception with the message.
                If JSONObj.status = 200 Then
                    Return JSONObj
                Else
                    Throw ExceptionCls.CreateException(JSONObj._ErrorMessage, response.StatusCode)
                End If
            End Using
        End Using

    End Function


    Public Shared Async Function _RemoteUploadFile(ByVal apikey As String, ByVal encodedURL As String) As Task(Of Object)


        Using httpclient As New Base.HttpClient
            Dim response As HttpResponseMessage


            ' encodedURL is inserted into the query unchanged, so the caller must URL-encode it
            ' first.
            response = Await httpclient.GetAsync(New Uri($"https://jetload.net/api/v2/remote/{apikey}?link={encodedURL}")).ConfigureAwait(False)
            Using response
                Dim result As String = Await response.Content.ReadAsStringAsync
                Dim JSONObj As json.JSON_JetLoadRemoteUpload = JsonConvert.DeserializeObject(Of json.JSON_JetLoadRemoteUpload)(result, Base.JSONhandler)

                ' Success returns Boolean True but failure returns the message string, so callers
                ' must check the returned object's type.
                If JSONObj.status = 200 Then
                    Return True
                Else
                    Return JSONObj._ErrorMessage
                End If
            End Using
        End Using

    End Function


End Class
