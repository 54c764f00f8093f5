' Wraps calls to the Backblaze B2 native API (version 2) as shared async functions, each of which
' builds one request, sends it through a new Base.HttpClient and deserializes the JSON reply with
' Base.JSONhandler into a typed result. GetAuthorizeAccount comes first, since its reply supplies
' the authorization token, API URL and account id that the other functions take as arguments.
' Large uploads run StartLargeFileAsync, then GetUploadPartUrlAsync with the returned file id,
' then FinishLargeFileAsync with that id and the list of part SHA-1s. Any status other than 200 OK
' is parsed as a B2 error body and raised through ExceptionCls.CreateException with the status
' code.
Imports System.Web
Imports System.Web.HttpUtility
Imports System.Net
Imports System.Net.Http
Imports System.Net.Http.Formatting
Imports Newtonsoft.Json

Public Class BackBlazeCls

    ''' <summary>
    ''' Authenticates with HTTP Basic: the key id and key are joined by a colon and Base64-encoded,
    ''' so id a and key b give a:b and the header value Basic YTpi. The host is fixed because the
    ''' API URL for every later call only becomes known from this reply.
    ''' </summary>
    Shared Async Function GetAuthorizeAccount(ApplicationKeyId As String, ApplicationKey As String) As Task(Of ExportToCloud.json.JSON_BackBlazeAuthorizeAccount)

        Using client As New Base.HttpClient()

            ' Encoding.Default is the system ANSI code page on .NET Framework but UTF-8 on .NET
            ' Core, so keys with non-ASCII characters produce different header bytes on the two
            ' runtimes.
            client.DefaultRequestHeaders.Add("Authorization", "Basic " + Convert.ToBase64String(System.Text.Encoding.Default.GetBytes(ApplicationKeyId & ":" & ApplicationKey)))

            Dim uri As New Uri("https://api.backblazeb2.com/b2api/v2/b2_authorize_account")

            Using resp = Await client.GetAsync(uri).ConfigureAwait(False)

                Dim js = Await resp.Content.ReadAsStringAsync
                ' Only 200 counts as success; for any other status the body is read as a B2 error
                ' object, and only its _ErrorMessage reaches the thrown exception.
                If resp.StatusCode = Net.HttpStatusCode.OK Then
                    Return JsonConvert.DeserializeObject(Of ExportToCloud.json.JSON_BackBlazeAuthorizeAccount)(js, Base.JSONhandler)
                Else
                    Dim jr As ExportToCloud.json.JSON_BackBlazeError = JsonConvert.DeserializeObject(Of ExportToCloud.json.JSON_BackBlazeError)(js, Base.JSONhandler)
                    Throw ExceptionCls.CreateException(jr._ErrorMessage, resp.StatusCode)
                End If

            End Using

        End Using

    End Function

    ''' <summary>
    ''' Lists the account's buckets; accountId is the one returned by the authorize call, and a
    ''' bucket id from this list is what the upload functions need.
    ''' </summary>
    Shared Async Function ListBuckets(authorizationToken As String, apiUrl As String, accountId As String) As Task(Of ExportToCloud.json.JSON_BackBlazeListBuckets)

        ' Serialized by property name into {"accountId":...,"bucketTypes":["all"]}; the all filter
        ' asks B2 for buckets of every type.
        Dim c = New With {
                .accountId = accountId,
                .bucketTypes = New List(Of String) From {
                    "all"
                    }
            }

        Dim content = New StringContent(JsonConvert.SerializeObject(c), System.Text.Encoding.UTF8, "application/json")

        Using client As New Base.HttpClient()

            Dim request = New HttpRequestMessage()
            ' The path is appended after a slash, so apiUrl is expected without a trailing one; an
            ' apiUrl that ends in a slash yields a double slash in the request path.
            request.RequestUri = New Uri(String.Format("{0}/b2api/v2/b2_list_buckets", apiUrl))
            ' TryAddWithoutValidation skips the Authorization header format check, so the bare
            ' token goes out unchanged with no Bearer or Basic scheme, which is the form B2
            ' accepts.
            request.Headers.TryAddWithoutValidation("Authorization", authorizationToken)
            request.Method = HttpMethod.Post
            request.Content = content

            Using resp = Await client.SendAsync(request, HttpCompletionOption.ResponseContentRead).ConfigureAwait(False)

                Dim js = Await resp.Content.ReadAsStringAsync()

                If resp.StatusCode = Net.HttpStatusCode.OK Then
                    Return JsonConvert.DeserializeObject(Of ExportToCloud.json.JSON_BackBlazeListBuckets)(js, Base.JSONhandler)
                Else
                    Dim jr As ExportToCloud.json.JSON_BackBlazeError = JsonConvert.DeserializeObject(Of ExportToCloud.json.JSON_BackBlazeError)(js, Base.JSONhandler)
                    Throw ExceptionCls.CreateException(jr._ErrorMessage, resp.StatusCode)
                End If

            End Using

        End Using

    End Function

    ''' <summary>
    ''' Returns an upload URL and its own upload token for single-request uploads into bucketId;
    ''' those, not the account token passed here, authorize the later file POST.
    ''' </summary>
    Shared Async Function GetUploadUrlAsync(Authorizationtoken As String, ApiUrl As String, bucketId As String) As Task(Of ExportToCloud.json.JSON_BackBlazeGetUploadUrl)

        Dim Content As New StringContent(JsonConvert.SerializeObject(New With {.bucketId = bucketId}), System.Text.Encoding.UTF8, "application/json")

        Using Client = New Base.HttpClient()

            Dim Request = New HttpRequestMessage()
            Request.RequestUri = New Uri(String.Format("{0}/b2api/v2/b2_get_upload_url", ApiUrl))
            Request.Headers.TryAddWithoutValidation("Authorization", Authorizationtoken)
            Request.Method = HttpMethod.Post
            Request.Content = Content

            Using Resp = Await Client.SendAsync(Request, HttpCompletionOption.ResponseContentRead).ConfigureAwait(False)

                Dim js = Await Resp.Content.ReadAsStringAsync()

                If Resp.StatusCode = Net.HttpStatusCode.OK Then
                    Return JsonConvert.DeserializeObject(Of ExportToCloud.json.JSON_BackBlazeGetUploadUrl)(js, Base.JSONhandler)
                Else
                    Dim JR = JsonConvert.DeserializeObject(Of ExportToCloud.json.JSON_BackBlazeError)(js, Base.JSONhandler)
                    Throw ExceptionCls.CreateException(JR._ErrorMessage, Resp.StatusCode)
                End If

            End Using

        End Using

    End Function


    ''' <summary>
    ''' Returns a URL and token for uploading the parts of a large file; fileId is the id that
    ''' StartLargeFileAsync returned for the same upload.
    ''' </summary>
    Shared Async Function GetUploadPartUrlAsync(Authorizationtoken As String, ApiUrl As String, fileId As String) As Task(Of ExportToCloud.json.JSON_BackBlazeGetUploadPartUrl)

        Dim Content As New StringContent(JsonConvert.SerializeObject(New With {.fileId = fileId}), System.Text.Encoding.UTF8, "application/json")

        Using Client = New Base.HttpClient()

            Dim request = New HttpRequestMessage() With {
                    .RequestUri = New Uri(String.Format("{0}/b2api/v2/b2_get_upload_part_url", ApiUrl)),
                    .Method = HttpMethod.Post,
                    .Content = Content
                    }
            request.Headers.TryAddWithoutValidation("Authorization", Authorizationtoken)

            Dim resp = Await Client.SendAsync(request, HttpCompletionOption.ResponseContentRead).ConfigureAwait(False)
            Dim js = Await resp.Content.ReadAsStringAsync

            If resp.StatusCode = Net.HttpStatusCode.OK Then
                Return JsonConvert.DeserializeObject(Of ExportToCloud.json.JSON_BackBlazeGetUploadPartUrl)(js, Base.JSONhandler)
            Else
                Dim JR = JsonConvert.DeserializeObject(Of ExportToCloud.json.JSON_BackBlazeError)(js, Base.JSONhandler)
                Throw ExceptionCls.CreateException(JR._ErrorMessage, resp.StatusCode)
            End If

        End Using

        Return Nothing

    End Function


    ''' <summary>
    ''' Opens a large-file upload named fileName in bucketId; the file id in the reply ties together
    ''' every later part-URL request and the final FinishLargeFileAsync call.
    ''' </summary>
    Shared Async Function StartLargeFileAsync(authorizationToken As String, apiUrl As String,
                                            bucketId As String, fileName As String) As Task(Of ExportToCloud.json.JSON_BackBlazeStartLargeFile)


        Dim content = New StringContent(JsonConvert.SerializeObject(
                    New With {
                    .bucketId = bucketId,
                    .fileName = fileName
                    }), System.Text.Encoding.UTF8, "application/json")

        Using client = New Base.HttpClient()

            Dim request = New HttpRequestMessage() With {
                    .RequestUri = New Uri(String.Format("{0}/b2api/v2/b2_start_large_file", apiUrl)),
                    .Method = HttpMethod.Post,
                    .Content = content
                    }
            request.Headers.TryAddWithoutValidation("Authorization", authorizationToken)

            Dim resp = Await client.SendAsync(request, HttpCompletionOption.ResponseContentRead).ConfigureAwait(False)

            Dim js = Await resp.Content.ReadAsStringAsync
            If resp.StatusCode = Net.HttpStatusCode.OK Then
                Return JsonConvert.DeserializeObject(Of ExportToCloud.json.JSON_BackBlazeStartLargeFile)(js, Base.JSONhandler)
            Else
                Dim jr As ExportToCloud.json.JSON_BackBlazeError = JsonConvert.DeserializeObject(Of ExportToCloud.json.JSON_BackBlazeError)(js, Base.JSONhandler)
                Throw ExceptionCls.CreateException(jr._ErrorMessage, resp.StatusCode)
            End If

        End Using

    End Function

    ''' <summary>
    ''' Closes a large-file upload: sha1Array holds the hex SHA-1 of each uploaded part in
    ''' part-number order, one entry per part, and is sent as partSha1Array; the file becomes
    ''' visible only after this call succeeds.
    ''' </summary>
    Shared Async Function FinishLargeFileAsync(Authorizationtoken As String, ApiUrl As String, Fileid As String, sha1Array As List(Of String)) As Task(Of ExportToCloud.json.JSON_BackBlazeFinishLargeFile)

        Dim Content As New StringContent(JsonConvert.SerializeObject(New With {.fileId = Fileid, .partSha1Array = sha1Array}), System.Text.Encoding.UTF8, "application/json")

        Using Client As New Base.HttpClient()

            Dim Request = New HttpRequestMessage() With {
                    .RequestUri = New Uri(String.Format("{0}/b2api/v2/b2_finish_large_file", ApiUrl)),
                    .Method = HttpMethod.Post,
                    .Content = content
                    }
            Request.Headers.TryAddWithoutValidation("Authorization", Authorizationtoken)

            Using Resp = Await Client.SendAsync(Request, HttpCompletionOption.ResponseContentRead)

                Dim sjson = Await Resp.Content.ReadAsStringAsync
                If Resp.StatusCode = Net.HttpStatusCode.OK Then
                    Return JsonConvert.DeserializeObject(Of ExportToCloud.json.JSON_BackBlazeFinishLargeFile)(sjson, Base.JSONhandler)
                Else
                    Dim jr As ExportToCloud.json.JSON_BackBlazeError = JsonConvert.DeserializeObject(Of ExportToCloud.json.JSON_BackBlazeError)(sjson, Base.JSONhandler)
                    Throw ExceptionCls.CreateException(jr._ErrorMessage, Resp.StatusCode)
                End If

            End Using

        End Using

        Return Nothing

    End Function

    ''' <summary>
    ''' Reads the stored metadata of one file by id. Unlike the other functions it blocks on each
    ''' task with Wait and Result, so the calling thread is held until the reply has been read.
    ''' </summary>
    Shared Async Function GetfileInfoAsync(authorizationToken As String, apiUrl As String, fileId As String) As Task(Of ExportToCloud.json.JSON_BackBlazeGetFileinfoStruct)

        Dim client = New Base.HttpClient()

        Dim content = New StringContent(JsonConvert.SerializeObject(New With {.fileId = fileId}), System.Text.Encoding.UTF8, "application/json")
        Dim request = New HttpRequestMessage()
        request.RequestUri = New Uri(String.Format("{0}/b2api/v2/b2_get_file_info", apiUrl))
        request.Headers.TryAddWithoutValidation("Authorization", authorizationToken)
        request.Method = HttpMethod.Post
        request.Content = content

        Dim task As Task(Of HttpResponseMessage) = client.SendAsync(request, HttpCompletionOption.ResponseContentRead)
        ' Wait rethrows a failed send as an AggregateException that wraps the original error.
        task.Wait()

        Dim resp = task.Result
        Dim jsonTask = resp.Content.ReadAsStringAsync()
        jsonTask.Wait()
        Dim json = jsonTask.Result
        If resp.StatusCode = Net.HttpStatusCode.OK Then
            Return JsonConvert.DeserializeObject(Of ExportToCloud.json.JSON_BackBlazeGetFileinfoStruct)(json, Base.JSONhandler)
        Else
            Dim jr As ExportToCloud.json.JSON_BackBlazeError = JsonConvert.DeserializeObject(Of ExportToCloud.json.JSON_BackBlazeError)(json, Base.JSONhandler)
            Throw ExceptionCls.CreateException(jr._ErrorMessage, resp.StatusCode)
        End If

    End Function

End Class
