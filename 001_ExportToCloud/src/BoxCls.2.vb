' Calls the Box REST API with OAuth bearer tokens: RefreshAccessTokenAsync exchanges a refresh
' token for a new access token, which the other functions take as AccessToken to read folder and
' file objects, create folders and upload files. Each function opens its own Base.HttpClient,
' sends one request and deserializes the JSON reply into the matching type from
' ExportToCloud.json. Reads succeed only on 200 OK and creations only on 201 Created; any other
' status throws the exception that ExceptionCls.CreateException builds from the raw body text and
' the status code.
Imports System.Web
Imports System.Web.HttpUtility
Imports System.Net.Http
Imports Newtonsoft.Json
Imports System.IO
Imports ExportToCloud.json

Public Class BoxCls

    'Postuj zapytanie o nowy access token
    Shared Async Function RefreshAccessTokenAsync(ClientId As String, ClientSecret As String, RefreshToken As String) As Task(Of ExportToCloud.json.JSON_BoxRefreshToken)

        ' Form-encoded body for the OAuth 2.0 refresh_token grant, with the client id and secret
        ' sent in the body rather than in an Authorization header.
        Dim Content As New FormUrlEncodedContent(New Dictionary(Of String, String) From {{"grant_type", "refresh_token"}, {"refresh_token", RefreshToken}, {"client_id", ClientId}, {"client_secret", ClientSecret}})

        Using Client = New Base.HttpClient()

            Using Resp = Await Client.PostAsync("https://api.box.com/oauth2/token", Content).ConfigureAwait(False)

                Dim JS = Await Resp.Content.ReadAsStringAsync
                If Resp.StatusCode = Net.HttpStatusCode.OK Then
                    Return JsonConvert.DeserializeObject(Of ExportToCloud.json.JSON_BoxRefreshToken)(JS, Base.JSONhandler)
                Else
                    Throw ExceptionCls.CreateException(JS, Resp.StatusCode)
                End If

            End Using

        End Using

        Return Nothing

    End Function

    ''' <summary>
    ''' Creates folderName inside parentId by posting {"name":...,"parent":{"id":...}}; Box reports
    ''' a refused creation with a status other than 201, which throws.
    ''' </summary>
    Shared Async Function CreateFolderAsync(accessToken As String, folderName As String, parentId As String) As Task(Of ExportToCloud.json.JSON_BoxCreateFolder)

        Using Client = New Base.HttpClient()

            Dim C = New With {.name = folderName, .parent = New With {.id = parentId}}

            Dim Content As New StringContent(JsonConvert.SerializeObject(C), System.Text.Encoding.UTF8, "application/json")

            ' Set on the client defaults; the client is created for this call alone, so the header
            ' reaches no other request.
            Client.DefaultRequestHeaders.Add("Authorization", "Bearer " & accessToken)

            Using Resp = Await Client.PostAsync("https://api.box.com/2.0/folders/", Content).ConfigureAwait(False)
                Dim js = Await Resp.Content.ReadAsStringAsync()
                If Resp.StatusCode = Net.HttpStatusCode.Created Then
                    Return JsonConvert.DeserializeObject(Of ExportToCloud.json.JSON_BoxCreateFolder)(js, Base.JSONhandler)
                Else
                    Throw ExceptionCls.CreateException(js, Resp.StatusCode)
                End If
            End Using

        End Using

    End Function

    ''' <summary>
    ''' Fetches the folder object for FolderId rather than a separate listing; the files are
    ''' whatever item entries Box embeds in that object.
    ''' </summary>
    Shared Async Function GetFolderFilesAsync(AccessToken As String, FolderId As String) As Task(Of ExportToCloud.json.JSON_BoxGetFolderFiles)

        Using Client = New Base.HttpClient()

            Client.DefaultRequestHeaders.Add("Authorization", "Bearer " & AccessToken)

            Using resp = Await Client.GetAsync("https://api.box.com/2.0/folders/" & FolderId).ConfigureAwait(False)
                Dim js = Await resp.Content.ReadAsStringAsync()
                If resp.StatusCode = Net.HttpStatusCode.OK Then
                    Return JsonConvert.DeserializeObject(Of ExportToCloud.json.JSON_BoxGetFolderFiles)(js, Base.JSONhandler)
                Else
                    Throw ExceptionCls.CreateException(js, resp.StatusCode)
                End If
            End Using

        End Using

    End Function

    Shared Async Function GetFileAsync(AccessToken As String, FileId As String, Fields As String) As Task(Of ExportToCloud.json.JSON_BoxGetFile)

        Using Client = New Base.HttpClient()

            ' Fields goes into the query string unencoded, so it must be a comma-separated list of
            ' Box field names already fit for a URL; for example, name,size yields
            ' ?fields=name,size, and Box returns those fields in the reply.
            Dim url = "https://api.box.com/2.0/files/" & FileId & "?fields=" & Fields

            Client.DefaultRequestHeaders.Add("Authorization", "Bearer " & AccessToken)

            Using resp = Await Client.GetAsync(url).ConfigureAwait(False)

                Dim js = Await resp.Content.ReadAsStringAsync
                If resp.StatusCode = Net.HttpStatusCode.OK Then
                    Return JsonConvert.DeserializeObject(Of ExportToCloud.json.JSON_BoxGetFile)(js, Base.JSONhandler)
                Else
                    Throw ExceptionCls.CreateException(js, resp.StatusCode)
                End If

            End Using

        End Using

    End Function

    ''' <summary>
    ''' Sends the same folder-creation request as CreateFolderAsync, but puts the bearer header on
    ''' this request message rather than on the client defaults, and returns JSON_BoxPostFolder.
    ''' </summary>
    Shared Async Function PostFolderAsync(AccessToken As String, ParentId As String, FolderName As String) As Task(Of ExportToCloud.json.JSON_BoxPostFolder)

        Using Client = New Base.HttpClient

            Dim Request As New HttpRequestMessage With {.RequestUri = New Uri("https://api.box.com/2.0/folders/")}
            Request.Headers.Add("Authorization", "Bearer " & AccessToken)
            Request.Method = HttpMethod.Post

            Dim C = New With {.name = FolderName, .parent = New With {.id = ParentId}}

            Request.Content = New StringContent(JsonConvert.SerializeObject(C), Text.Encoding.UTF8, "application/json")

            Using Resp = Await Client.SendAsync(Request, HttpCompletionOption.ResponseContentRead)

                Dim js = Await Resp.Content.ReadAsStringAsync

                If Resp.StatusCode = Net.HttpStatusCode.Created Then
                    Return JsonConvert.DeserializeObject(Of ExportToCloud.json.JSON_BoxPostFolder)(js, Base.JSONhandler)
                Else
                    Throw ExceptionCls.CreateException(js, Resp.StatusCode)
                End If

            End Using

        End Using

        Return Nothing

    End Function

    ''' <summary>
    ''' Plik nie może być większy niż 20 MB
    ''' </summary>
    Shared Async Function PostFilesContentAsync(AccessToken As String, ParentId As String, FileName As String, ByteArray() As Byte) As Task(Of ExportToCloud.json.JSON_BoxPostFilesContent)

        Using Client = New Base.HttpClient

            Dim Request As New HttpRequestMessage With {.RequestUri = New Uri("https://upload.box.com/api/2.0/files/content")}
            Request.Headers.Add("Authorization", "Bearer " & AccessToken)
            Request.Method = HttpMethod.Post

            ' Parts are written in the order they are added, so the attributes part precedes the
            ' file bytes, which is the order Box reads them in.
            Dim MultipartFormDataContent As New MultipartFormDataContent()

            ' The attributes JSON is built by concatenation: FileName report.csv and ParentId 123
            ' give {"name":"report.csv", "parent":{"id":"123"}}, which names the stored file and
            ' its folder.
            MultipartFormDataContent.Add(New StringContent("{""name"":""" & FileName & """, ""parent"":{""id"":""" & ParentId & """}}"), "attributes")

            Dim fileContent = New ByteArrayContent(ByteArray)
            ' Marks the bytes as the form field file, with FileName as the part's file name.
            fileContent.Headers.ContentDisposition = New System.Net.Http.Headers.ContentDispositionHeaderValue("form-data")
            fileContent.Headers.ContentDisposition.Name = "file"
            fileContent.Headers.ContentDisposition.FileName = FileName
            MultipartFormDataContent.Add(fileContent)

            Request.Content = MultipartFormDataContent

            Using Resp = Await Client.SendAsync(Request, HttpCompletionOption.ResponseContentRead)

                Dim JS = Await Resp.Content.ReadAsStringAsync

                ' A completed upload is answered with 201 Created; any other status, including
                ' 200, throws.
                If Resp.StatusCode = Net.HttpStatusCode.Created Then
                    Return JsonConvert.DeserializeObject(Of ExportToCloud.json.JSON_BoxPostFilesContent)(JS, Base.JSONhandler)
                Else
                    Throw ExceptionCls.CreateException(JS, Resp.StatusCode)
                End If

            End Using

        End Using

        Return Nothing

    End Function

End Class
