' Runs a three-step remote upload against the mirrored.to API. Each step is a form-encoded POST
' that carries the API key. MirroredGetUploadUrl fetches upload info, and its upload_id ties the
' steps together. POST_MirroredRemoteUpload sends that id with the source URL to api_remote_upload
' and, on success, passes the same id to POST_MirroredCompleteUpload, which names the mirrors
' through finish_upload. Every step reads the whole body before checking the status and turns any
' status other than 200 into an exception built from the body's error message, so the chain either
' yields True or throws.
Imports System.Net
Imports System.Net.Http
Imports Newtonsoft.Json
Imports CloudsLoginAPI

Partial Public Class MirroredCls


    ''' <summary>
    ''' Returns the deserialized upload info on HTTP 200; POST_MirroredRemoteUpload reads
    ''' Results.upload_id from it, so that field must be filled for the later steps to work.
    ''' </summary>
    Public Shared Async Function MirroredGetUploadUrl(apikey_Str As String) As Task(Of json.JSON_MirroredGetUploadUrl)

        Dim JSON_Result As String
        Dim JSON_Met As json.JSON_MirroredGetUploadUrl
        Dim requestContent As FormUrlEncodedContent

        Dim Values As New Dictionary(Of String, String)
        Values.Add("api_key", apikey_Str)
        requestContent = New FormUrlEncodedContent(Values)


        Using Client As New Base.HttpClient
            Dim request As HttpRequestMessage = New HttpRequestMessage
            request.RequestUri = New Uri("https://www.mirrored.to/api/v1/get_upload_info")
            request.Method = HttpMethod.Post
            request.Content = requestContent
            ' ResponseContentRead buffers the full body before SendAsync completes, so the read
            ' below works on content already received.
            Using Response As HttpResponseMessage = Await Client.SendAsync(request, HttpCompletionOption.ResponseContentRead).ConfigureAwait(False)
                ' The body is read before the status check because both branches need it, either
                ' as the success model or as the error message.
                JSON_Result = Await Response.Content.ReadAsStringAsync
                If Response.StatusCode = HttpStatusCode.OK Then
                    JSON_Met = JsonConvert.DeserializeObject(Of json.JSON_MirroredGetUploadUrl)(JSON_Result, JSONhandler)
                Else
                    Dim JSON_Error = JsonConvert.DeserializeObject(Of json.JSON_MirroredError)(JSON_Result)
                    ' A non-200 reply, such as 401 or 500, comes back as an exception carrying the
                    ' server's message and status code instead of a return value.
                    Throw ExceptionCls.CreateException(JSON_Error._ErrorMessage, Response.StatusCode)
                End If
            End Using
        End Using

        Return JSON_Met
    End Function

    ''' <summary>
    ''' Returns True only after finish_upload answers 200; every other path throws, so this code
    ''' never returns False.
    ''' </summary>
    Public Shared Async Function POST_MirroredRemoteUpload(ApiKey_Str As String, url As String, UploadServers As List(Of MirroredUploadServersEnum)) As Task(Of Boolean)

        Dim JSON_Result As String
        Dim JSON_Met As json.JSON_MirroredGetUploadUrl
        ' A new upload id is requested on every call, and it must exist before api_remote_upload
        ' can refer to it.
        JSON_Met = Await MirroredGetUploadUrl(ApiKey_Str)

        Dim Values2 As New Dictionary(Of String, String)
        Values2.Add("api_key", ApiKey_Str)
        Values2.Add("upload_id", JSON_Met.Results.upload_id)
        Values2.Add("remote_url", url)
        Dim requestContent2 As New FormUrlEncodedContent(Values2)


        Using Client As New Base.HttpClient
            Dim request As HttpRequestMessage = New HttpRequestMessage
            request.RequestUri = New Uri("https://www.mirrored.to/api/v1/api_remote_upload")
            request.Method = HttpMethod.Post
            request.Content = requestContent2
            Using Response As HttpResponseMessage = Await Client.SendAsync(request, HttpCompletionOption.ResponseContentRead).ConfigureAwait(False)
                JSON_Result = Await Response.Content.ReadAsStringAsync
                If Response.StatusCode = HttpStatusCode.OK Then
                    ' The same upload_id is passed on so that finish_upload completes the upload
                    ' that this request started.
                    Return Await POST_MirroredCompleteUpload(JSON_Met.Results.upload_id, UploadServers, ApiKey_Str)
                Else
                    Dim JSON_Error = JsonConvert.DeserializeObject(Of json.JSON_MirroredError)(JSON_Result, JSONhandler)
                    Throw ExceptionCls.CreateException(JSON_Error._ErrorMessage, Response.StatusCode)
                End If
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Final step of the chain; it is private, so it runs only after api_remote_upload has answered
    ''' 200.
    ''' </summary>
    Private Shared Async Function POST_MirroredCompleteUpload(ID As String, ServerID As List(Of MirroredUploadServersEnum), ApiKey_Str As String) As Task(Of Boolean)

        Dim Values As New Dictionary(Of String, String)
        Values.Add("api_key", ApiKey_Str)
        Values.Add("upload_id", ID)
        ' String.Join calls ToString on each enum value, so mirrors holds member names separated
        ' by commas; an empty list sends an empty string.
        Values.Add("mirrors", String.Join(",", ServerID))
        Dim requestContent As New FormUrlEncodedContent(Values)


        Dim JSON_Result As String
        Using Client As New Base.HttpClient
            Dim request As HttpRequestMessage = New HttpRequestMessage
            request.RequestUri = New Uri("https://www.mirrored.to/api/v1/finish_upload")
            request.Method = HttpMethod.Post
            request.Content = requestContent
            Using Response As HttpResponseMessage = Await Client.SendAsync(request, HttpCompletionOption.ResponseContentRead).ConfigureAwait(False)
                JSON_Result = Await Response.Content.ReadAsStringAsync
                If Response.StatusCode = HttpStatusCode.OK Then
                    Return True
                Else
                    Dim JSON_Error = JsonConvert.DeserializeObject(Of json.JSON_MirroredError)(JSON_Result, JSONhandler)
                    Throw ExceptionCls.CreateException(JSON_Error._ErrorMessage, Response.StatusCode)
                End If
            End Using
        End Using
    End Function

End Class
