' Wraps a file-sharing server's REST API as shared async methods. Each method creates its own HTTP
' client, sends one JSON request under /api/v4 and maps the reply. Callers obtain a token with
' GetToken first and pass it as the X-Sds-Auth-Token header to the node, upload and share calls.
' An upload needs GetUploadUrl before UploadFile, because UploadFile only PUTs bytes to the
' returned address. Failures are read as an error object and thrown through ExceptionCls, except
' in the download-link call, which returns the error text as its result.
Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports System.Net.Http.Formatting
Imports System.Web.HttpUtility
Imports Newtonsoft.Json

Public Class DracoonCls

    ''' <summary>
    ''' Logs in with authType sql, and only status 200 counts as success. Any other status becomes
    ''' an exception that carries the server's error code, with a message joining its message and
    ''' debugInfo by " // ".
    ''' </summary>
    Public Shared Async Function GetToken(URL As String, User As String, Password As String) As Task(Of json.JSON_DracoonGetToken)
        Using httpClient As New Base.HttpClient
            Dim RequestMessage = New HttpRequestMessage With {
                                    .Method = HttpMethod.Post,
                                    .RequestUri = New Uri(URL.TrimEnd("/"c) & "/api/v4/auth/login"),
                                    .Content = New StringContent(JsonConvert.SerializeObject(New With {
                                                                                    .authType = "sql",
                                                                                    .login = User,
                                                                                    .password = Password
                                                                                                  }),
                                                                                             System.Text.Encoding.UTF8,
                                                                                             "application/json")
                                                    }

            Dim ResponseMessage = Await httpClient.SendAsync(RequestMessage).ConfigureAwait(False)
            Dim ResponseString As String = Await ResponseMessage.Content.ReadAsStringAsync

            If ResponseMessage.StatusCode = HttpStatusCode.OK Then
                Return JsonConvert.DeserializeObject(Of json.JSON_DracoonGetToken)(ResponseString, Base.JSONhandler)

            Else
                Dim ErrorResult As json.JSON_DracoonError = JsonConvert.DeserializeObject(Of json.JSON_DracoonError)(ResponseString, Base.JSONhandler)
                Throw ExceptionCls.CreateException(ErrorResult.message & " // " & ErrorResult.debugInfo, ErrorResult.code)
            End If

        End Using

    End Function

    Public Shared Async Function GetRoomList(URL As String, Token As String) As Task(Of json.JSON_DracoonListRooms)

        ' VB converts the Integer and Boolean literals to strings, so limit becomes "50" and
        ' room_manager becomes "False". A single request with limit 50 and offset 0 is made, and
        ' later offsets are never fetched.
        Dim Request_parameters = New Dictionary(Of String, String) From {
            {"depth_level", 1},
            {"parent_id", 0},'0 steht für Root
            {"room_manager", False},
            {"filter", "type:eq:room"},
            {"limit", 50},
            {"offset", 0}
        }


        Using httpClient As New Base.HttpClient
            httpClient.DefaultRequestHeaders.Accept.Add(New Headers.MediaTypeWithQualityHeaderValue("application/json"))
            httpClient.DefaultRequestHeaders.Add("X-Sds-Auth-Token", Token)
            ' utilites.AsQueryString turns the dictionary into the query suffix appended directly
            ' after /api/v4/nodes.
            Dim ResponseMessage = Await httpClient.GetAsync(New Uri(URL.TrimEnd("/"c) & "/api/v4/nodes" & utilites.AsQueryString(Request_parameters))).ConfigureAwait(False)

            Dim ResponseString As String = Await ResponseMessage.Content.ReadAsStringAsync

            If ResponseMessage.StatusCode = HttpStatusCode.OK Then

                Return JsonConvert.DeserializeObject(Of json.JSON_DracoonListRooms)(ResponseString, Base.JSONhandler)

            Else
                Dim ErrorResult As json.JSON_DracoonError = JsonConvert.DeserializeObject(Of json.JSON_DracoonError)(ResponseString, Base.JSONhandler)
                Throw ExceptionCls.CreateException(ErrorResult.message & " // " & ErrorResult.debugInfo, ErrorResult.code)
            End If
        End Using
    End Function

    ''' <summary>
    ''' Registers a pending upload under the parent node and returns the URL that UploadFile must
    ''' then send the bytes to. Datei_Size is a String, so the size is serialized as a JSON string,
    ''' and classification is always sent as 1.
    ''' </summary>
    Public Shared Async Function GetUploadUrl(URL As String, Auth_token As String, RootNodeId As Integer, Datei_Name As String, Datei_Size As String) As Task(Of String)
        Using httpClient As New Base.HttpClient
            httpClient.DefaultRequestHeaders.Accept.Add(New Headers.MediaTypeWithQualityHeaderValue("application/json"))
            httpClient.DefaultRequestHeaders.Add("X-Sds-Auth-Token", Auth_token)
            Dim Request = New HttpRequestMessage With {
                .Method = HttpMethod.Post,
                .RequestUri = New Uri(URL.TrimEnd("/"c) & "/api/v4/nodes/files/uploads"),
                .Content = New StringContent(JsonConvert.SerializeObject(New With {
                                                                            .parentId = RootNodeId,
                                                                            .name = Datei_Name,
                                                                            .size = Datei_Size,
                                                                            .classification = 1}),
                                             System.Text.Encoding.UTF8,
                                             "application/json")
            }
            Dim ResponseMessage = Await httpClient.SendAsync(Request).ConfigureAwait(False)
            Dim ResponseString As String = Await ResponseMessage.Content.ReadAsStringAsync
            ' Success here means exactly 201 Created, so a 200 reply would take the error branch.
            If ResponseMessage.StatusCode = HttpStatusCode.Created Then
                Dim Result As json.JSON_DracoonGetUploadLink = JsonConvert.DeserializeObject(Of json.JSON_DracoonGetUploadLink)(ResponseString, Base.JSONhandler)
                Return Result.uploadUrl
            Else
                Dim ErrorResult As json.JSON_DracoonError = JsonConvert.DeserializeObject(Of json.JSON_DracoonError)(ResponseString, Base.JSONhandler)
                Throw ExceptionCls.CreateException(ErrorResult.message & " // " & ErrorResult.debugInfo, ErrorResult.code)
            End If
        End Using
    End Function

    ''' <summary>
    ''' Reads the whole file into memory and PUTs it as the raw body without the token header. The
    ''' response is disposed without its status being read, so a non-success status does not fault
    ''' the task.
    ''' </summary>
    Public Shared Async Function UploadFile(uploadURL As String, File As FileInfo) As Task


        Using httpClient As New Base.HttpClient
            Dim url As New Uri(uploadURL)
            Using response = Await httpClient.PutAsync(url, New ByteArrayContent(IO.File.ReadAllBytes(File.FullName))).ConfigureAwait(False)

            End Using
        End Using
    End Function

    ''' <summary>
    ''' Creates a download share for the given node, sending RoomID as nodeId.
    ''' </summary>
    Public Shared Async Function DracoonCreateDownloadlink(URL As String, Auth_token As String, RoomID As Integer) As Task(Of String)
        Using httpClient As New Base.HttpClient
            httpClient.DefaultRequestHeaders.Add("X-Sds-Auth-Token", Auth_token)
            Dim Request = New HttpRequestMessage With {
                .Method = HttpMethod.Post,
                .RequestUri = New Uri(URL.TrimEnd("/"c) & "/api/v4/shares/downloads"),
                .Content = New StringContent(
                    JsonConvert.SerializeObject(
                        New With {
                            .nodeId = RoomID
                        }
                    ),
                    System.Text.Encoding.UTF8,
                    "application/json"
                )
            }

            Dim ResponseMessage = Await httpClient.SendAsync(Request).ConfigureAwait(False)
            Dim ResponseString As String = Await ResponseMessage.Content.ReadAsStringAsync
            ' Any 2xx status counts as success here, unlike the exact-status checks in the other
            ' methods.
            If ResponseMessage.IsSuccessStatusCode Then
                Dim Result As json.JSON_DracoonListShares = JsonConvert.DeserializeObject(Of json.JSON_DracoonListShares)(ResponseString, Base.JSONhandler)
                Return Result.Url
            Else
                Dim ErrorResult As json.JSON_DracoonError = JsonConvert.DeserializeObject(Of json.JSON_DracoonError)(ResponseString, Base.JSONhandler)
                ' On failure the error text is returned rather than thrown, so callers receive it
                ' in the same String result as a share URL.
                Return ErrorResult.message & " // " & ErrorResult.debugInfo
            End If
        End Using
    End Function

End Class
