Imports System.IO
Imports System.Net.Http
Imports System.Threading
Imports Newtonsoft.Json
Imports P = CloudsLoginAPI.Enums.Provider

''' <summary>
''' One upload function per service, as ProvidersClient calls them. Each reads the service's login
''' from Base.CLoginAPI (stored under the provider's name, e.g. "FromDropbox"), sends a link
''' (SentFileType.Url or Remote) with the service's remote upload and a file (LocalPath, BytesArray
''' or Stream) with its upload address. A service, or a kind of upload, that no class has code
''' for throws ExceptionCls.NotAvailableEX; a service error throws ExportToCloudException.
''' </summary>
Friend Module ZallelixSDK

#Region "Helpers"
    ''' <summary>
    ''' Looks up the stored login by the enum member's name and the enum value, so P.FromBox is
    ''' looked up under "FromBox". Base.CLoginAPI must be set and must hold that login before any
    ''' upload function below runs. Each service reads different fields: the token sits in Password
    ''' for some services, and the key sits in ApiKey for others.
    ''' </summary>
    Friend Function Login(p As P) As CloudsLoginAPI.Model.CustomLogin
        Return Base.CLoginAPI.GetCustomLoginByID(p.ToString, p)
    End Function

    ''' <summary>
    ''' Url and Remote both count as a link. Every other type must go through ReadBytes. Functions
    ''' that only support remote upload throw when this is False, and functions that only take files
    ''' throw when it is True.
    ''' </summary>
    Friend Function IsLink(TheUpType As Enums.SentFileType) As Boolean
        Return TheUpType = Enums.SentFileType.Url OrElse TheUpType = Enums.SentFileType.Remote
    End Function

    ''' <summary>The bytes of a local path, a byte array or a stream.</summary>
    Friend Function ReadBytes(FileToUP As Object, TheUpType As Enums.SentFileType) As Byte()
        ' Reads the whole payload into memory, so a file's full size is held as one array before
        ' anything is sent.
        Select Case TheUpType
            Case Enums.SentFileType.LocalPath
                ' FileToUP must be a path string here, and File.ReadAllBytes throws if the path
                ' does not exist.
                Return File.ReadAllBytes(CStr(FileToUP))
            Case Enums.SentFileType.BytesArray
                ' CType throws InvalidCastException if FileToUP is not a Byte array.
                Return CType(FileToUP, Byte())
            Case Enums.SentFileType.Stream
                ' Only the MemoryStream is disposed here, and the caller's stream is left open.
                ' CopyTo reads from the stream's current position, so a stream that has already
                ' been read halfway yields only its remainder.
                Using ms As New MemoryStream
                    CType(FileToUP, Stream).CopyTo(ms)
                    Return ms.ToArray
                End Using
        End Select
        ' Any other type, including Url and Remote, ends here. Callers that do not check IsLink
        ' first (BoxUpload, BackBlazeUpload, CloudinaryUpload) therefore throw NotAvailableEX for
        ' a link instead of sending the link text.
        Throw ExceptionCls.NotAvailableEX
    End Function

    ''' <summary>Posts the bytes as the multipart field Field (with the form's fields) and returns the reply.</summary>
    Friend Async Function PostFile(Url As String, Bytes As Byte(), Filename As String, Field As String, ReportCls As IProgress(Of ReportStatus), token As CancellationToken, Optional Form As Dictionary(Of String, String) = Nothing) As Task(Of String)
        ' Progress comes in only two reports: 0 before sending and 100 after a success reply, with
        ' nothing in between. Sizes are strings, so a 5000-byte file reports TotalBytes "5000".
        ReportCls?.Report(New ReportStatus With {.TextStatus = "Uploading...", .ProgressPercentage = "0", .BytesTransferred = "0", .TotalBytes = CStr(Bytes.Length)})
        Using content As New MultipartFormDataContent
            ' Extra form fields go into the multipart body before the file part.
            If Form IsNot Nothing Then
                For Each kv In Form
                    content.Add(New StringContent(kv.Value), kv.Key)
                Next
            End If
            ' The part name differs per service ("file", "file1"), and Filename becomes the part's
            ' file name.
            content.Add(New ByteArrayContent(Bytes), Field, Filename)
            ' A new client is built per call, so it picks up whatever proxy, timeout and
            ' close-connection values Base holds at this moment.
            Using client As New Base.HttpClient
                Using resp = Await client.PostAsync(Url, content, token).ConfigureAwait(False)
                    ' The body is read before the status check so the service's own error text can
                    ' become the exception message.
                    Dim body = Await resp.Content.ReadAsStringAsync
                    ' Any non-success status throws with the body and the numeric status, for
                    ' example 403. The 100 percent report is then never sent.
                    If Not resp.IsSuccessStatusCode Then Throw ExceptionCls.CreateException(body, CInt(resp.StatusCode))
                    ReportCls?.Report(New ReportStatus With {.TextStatus = "Uploaded", .ProgressPercentage = "100", .BytesTransferred = CStr(Bytes.Length), .TotalBytes = CStr(Bytes.Length), .Success = True})
                    ' Returns the raw reply text; each caller picks its own JSON class to read it.
                    Return body
                End Using
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Every success result goes through here. Url stays Nothing for services whose reply gives no
    ''' link, and ResponseJSON keeps the raw reply when the caller passes it.
    ''' </summary>
    Friend Function Done(Url As String, Optional ResponseJSON As String = Nothing) As json.JSON_UploadResult
        Return New json.JSON_UploadResult With {.Success = True, .Url = Url, .ResponseJSON = ResponseJSON}
    End Function

    ''' <summary>For the calls that return True or the service's error text.</summary>
    Friend Function Checked(Result As Object) As json.JSON_UploadResult
        ' Only a Boolean True counts as success. A string such as "quota exceeded" becomes the
        ' exception message, and False becomes the message "False" through CStr.
        If TypeOf Result Is Boolean AndAlso CBool(Result) Then Return Done(Nothing)
        Throw ExceptionCls.CreateException(CStr(Result), "")
    End Function

    ''' <summary>
    ''' This function is not Async, so the Throw happens during the call itself and no Task is ever
    ''' returned.
    ''' </summary>
    Private Function NotAvailable() As Task(Of json.JSON_UploadResult)
        Throw ExceptionCls.NotAvailableEX
    End Function
#End Region

#Region "Services with request code"
    ''' <summary>
    ''' Links only; the service fetches the link itself, so nothing is reported to ReportCls. The
    ''' stored Password is passed as SaveUrl's last argument, and the result must be True to pass
    ''' Checked.
    ''' </summary>
    Async Function DropBoxUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, ReportCls As IProgress(Of ReportStatus), token As CancellationToken) As Task(Of json.JSON_UploadResult)
        If Not IsLink(TheUpType) Then Throw ExceptionCls.NotAvailableEX
        Return Checked(Await DropboxCls.SaveUrl(CStr(FileToUP), "", Filename, Login(P.FromDropbox).Password))
    End Function

    Async Function pCloudUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, ReportCls As IProgress(Of ReportStatus), token As CancellationToken) As Task(Of json.JSON_UploadResult)
        If Not IsLink(TheUpType) Then Throw ExceptionCls.NotAvailableEX
        Dim L = Login(P.FromPCloud)
        ' Sends the link with the stored username and password and the target "/", then requires a
        ' True result.
        Return Checked(Await pCloudCls.RemoteUpload(L.Username, L.Password, CStr(FileToUP), "/"))
    End Function

    Async Function MirroredUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, ReportCls As IProgress(Of ReportStatus), token As CancellationToken) As Task(Of json.JSON_UploadResult)
        If Not IsLink(TheUpType) Then Throw ExceptionCls.NotAvailableEX
        ' Passes an empty server list and does not inspect the result. Success here means only
        ' that POST_MirroredRemoteUpload completed without throwing.
        Await MirroredCls.POST_MirroredRemoteUpload(Login(P.FromMirrored).ApiKey, CStr(FileToUP), New List(Of MirroredCls.MirroredUploadServersEnum))
        Return Done(Nothing)
    End Function

    Function YandexDiskUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, ReportCls As IProgress(Of ReportStatus), token As CancellationToken) As Task(Of json.JSON_UploadResult)
        ' Not Async: it returns YandexUpload's Task directly, and that method does the
        ' link-or-file branching with the Password field as the OAuth token.
        Return YandexCls.YandexUpload(FileToUP, TheUpType, Filename, Login(P.FromYandex).Password, ReportCls, token)
    End Function

    Function ZohoWorkDriveUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, ReportCls As IProgress(Of ReportStatus), token As CancellationToken) As Task(Of json.JSON_UploadResult)
        ' ZohoUpload throws for links itself, so this wrapper only supplies the Password field as
        ' the auth token.
        Return ZohoCls.ZohoUpload(FileToUP, TheUpType, Filename, Login(P.FromZoho).Password, ReportCls, token)
    End Function

    Function WoelkliUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, ReportCls As IProgress(Of ReportStatus), token As CancellationToken) As Task(Of json.JSON_UploadResult)
        ' The ?. lets a missing login pass Nothing instead of failing here.
        ' WoelkliCls.WoelkliUpload then throws NotAvailableEX during the call in every case.
        Dim L = Login(P.FromWoelki)
        Return WoelkliCls.WoelkliUpload(FileToUP, TheUpType, Filename, L?.Username, L?.Password)
    End Function

    Function ZaclysUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, ReportCls As IProgress(Of ReportStatus), token As CancellationToken) As Task(Of json.JSON_UploadResult)
        ' Same as the Woelkli wrapper: a missing login is tolerated, and ZaclysUpload throws
        ' NotAvailableEX during the call.
        Dim L = Login(P.FromZaclys)
        Return ZaclysCls.ZaclysUpload(FileToUP, TheUpType, Filename, L?.Username, L?.Password)
    End Function

    Async Function BoxUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, ReportCls As IProgress(Of ReportStatus), token As CancellationToken) As Task(Of json.JSON_UploadResult)
        ' Uploads into folder "0" with the Password field as the token. The returned object is
        ' serialized back to JSON so the result carries it as ResponseJSON.
        Dim r = Await BoxCls.PostFilesContentAsync(Login(P.FromBox).Password, "0", Filename, ReadBytes(FileToUP, TheUpType))
        Return Done(Nothing, JsonConvert.SerializeObject(r))
    End Function

    Async Function BackBlazeUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, ReportCls As IProgress(Of ReportStatus), token As CancellationToken) As Task(Of json.JSON_UploadResult)
        ' The bytes are read first, so a wrong type or a missing file fails before any network
        ' call.
        Dim bytes = ReadBytes(FileToUP, TheUpType)
        Dim L = Login(P.FromBackBlaze)
        ' The order is required: authorizing with Username and Password yields the account token
        ' and apiUrl, which GetUploadUrlAsync needs along with the stored ApiKey.
        Dim acc = Await BackBlazeCls.GetAuthorizeAccount(L.Username, L.Password)
        Dim up = Await BackBlazeCls.GetUploadUrlAsync(acc.authorizationToken, acc.apiUrl, L.ApiKey)
        Using client As New Base.HttpClient
            Dim content As New ByteArrayContent(bytes)
            ' Added without validation so the header goes out with this value as given, rather
            ' than through the typed Content-Type parser.
            content.Headers.TryAddWithoutValidation("Content-Type", "b2/x-auto")
            ' The file name is percent-encoded, so "my file.zip" is sent as "my%20file.zip".
            content.Headers.TryAddWithoutValidation("X-Bz-File-Name", Uri.EscapeDataString(Filename))
            ' The hash from utilites.hs1FileHash is lowercased before it goes into the header.
            content.Headers.TryAddWithoutValidation("X-Bz-Content-Sha1", utilites.hs1FileHash(bytes).ToLower)
            Dim req As New HttpRequestMessage(HttpMethod.Post, up.uploadUrl) With {.Content = content}
            ' Uses the token returned with the upload address, not the account token, and sends it
            ' as a raw value with no scheme word.
            req.Headers.TryAddWithoutValidation("Authorization", up.authorizationToken)
            Using resp = Await client.SendAsync(req, token).ConfigureAwait(False)
                Dim js = Await resp.Content.ReadAsStringAsync
                ' Only exactly 200 counts as success. Any other status reads the body as
                ' JSON_BackBlazeError and throws its message with the numeric status.
                If resp.StatusCode <> HttpStatusCode.OK Then
                    Throw ExceptionCls.CreateException(JsonConvert.DeserializeObject(Of json.JSON_BackBlazeError)(js, Base.JSONhandler)._ErrorMessage, CInt(resp.StatusCode))
                End If
                Return Done(Nothing, js)
            End Using
        End Using
    End Function

    Async Function CloudinaryUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, ReportCls As IProgress(Of ReportStatus), token As CancellationToken) As Task(Of json.JSON_UploadResult)
        Dim L = Login(P.FromCloudinary)
        ' Sends the bytes under Username and ApiKey with a fixed octet-stream content type and
        ' returns the reply's secure_url as the link.
        Dim r = Await CloudinaryCls.UploadAsync(L.Username, L.ApiKey, ReadBytes(FileToUP, TheUpType), Filename, "application/octet-stream")
        Return Done(r.secure_url)
    End Function

    Async Function DailymotionUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, ReportCls As IProgress(Of ReportStatus), token As CancellationToken) As Task(Of json.JSON_UploadResult)
        ' The Password field is the token for both calls below. Both paths end in publish_video: a
        ' link is published as given, while a file is first posted to the upload address and the
        ' url from that reply is published.
        Dim tok = Login(P.FromDailymotion).Password
        Dim d As New DailymotionCls
        Dim videoUrl As String
        If IsLink(TheUpType) Then
            videoUrl = CStr(FileToUP)
        Else
            Dim up = Await d.Get_UploadUrl(tok)
            Dim js = Await PostFile(up, ReadBytes(FileToUP, TheUpType), Filename, "file", ReportCls, token)
            videoUrl = JsonConvert.DeserializeObject(Of json.JSON_DailymotionUploadLocalFile)(js, Base.JSONhandler).url
        End If
        Dim r = Await d.publish_video(videoUrl, Filename, tok)
        ' A failed publish throws with the service's message and error code instead of returning a
        ' result.
        If Not r.Success Then Throw ExceptionCls.CreateException(r._ErrorMessage, r._ERRORCODE)
        Return Done(r.Url)
    End Function

    Async Function DDLtoUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, ReportCls As IProgress(Of ReportStatus), token As CancellationToken) As Task(Of json.JSON_UploadResult)
        ' The stored ApiKey is used for every call below.
        Dim key = Login(P.FromDDLto).ApiKey
        Dim d As New DDLtoCls
        ' For a file, Upload_file runs first with the address from Get_uploadUrl. Remote_upload
        ' then runs for both files and links with the same FileToUP string.
        If Not IsLink(TheUpType) Then Await d.Upload_file(key, CStr(FileToUP), Await d.Get_uploadUrl(key))
        Dim r = Await d.Remote_upload(key, CStr(FileToUP))
        ' If the reply has no result, the ?. leaves Url as Nothing rather than throwing.
        Return Done(r.result?.FileUrl)
    End Function

    Async Function DepositfilesUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, ReportCls As IProgress(Of ReportStatus), token As CancellationToken) As Task(Of json.JSON_UploadResult)
        Dim L = Login(P.FromDepositfiles)
        ' Logging in comes first because both the remote and the file path need the token it
        ' returns.
        Dim tok = Await DepositfilesCls.Login(L.Username, L.Password)
        If IsLink(TheUpType) Then Return Checked(Await DepositfilesCls.RemoteUpload(tok, CStr(FileToUP)))
        Dim js = Await PostFile(Await DepositfilesCls.GetUploadUrl(tok), ReadBytes(FileToUP, TheUpType), Filename, "file", ReportCls, token)
        Return Done(Nothing, js)
    End Function

    Async Function GettUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, ReportCls As IProgress(Of ReportStatus), token As CancellationToken) As Task(Of json.JSON_UploadResult)
        ' Files only. The access token needs ApiKey, Username and Password, and the next call
        ' returns both the address to post to and the share link.
        If IsLink(TheUpType) Then Throw ExceptionCls.NotAvailableEX
        Dim L = Login(P.FromGett)
        Dim tok = Await GettCls._GetAccessToken(L.ApiKey, L.Username, L.Password)
        Dim up = Await GettCls.GET_GetUploadUrlAndShareName(tok, Filename)
        ' The post reply is discarded; the share link from the earlier call is the result.
        Await PostFile(up.upload.posturl, ReadBytes(FileToUP, TheUpType), Filename, "file", ReportCls, token)
        Return Done(up.getturl)
    End Function

    Async Function JetLoadUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, ReportCls As IProgress(Of ReportStatus), token As CancellationToken) As Task(Of json.JSON_UploadResult)
        Dim key = Login(P.FromJetLoad).ApiKey
        ' The link is percent-encoded before it is sent, so "a b" becomes "a%20b", and the result
        ' must be True.
        If IsLink(TheUpType) Then Return Checked(Await JetLoadCls._RemoteUploadFile(key, Uri.EscapeDataString(CStr(FileToUP))))
        Dim up = Await JetLoadCls._GetUploadFile(key)
        Dim js = Await PostFile(up.UploadUrl, ReadBytes(FileToUP, TheUpType), Filename, "file", ReportCls, token)
        Return Done(Nothing, js)
    End Function

    Async Function MixDropUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, ReportCls As IProgress(Of ReportStatus), token As CancellationToken) As Task(Of json.JSON_UploadResult)
        If Not IsLink(TheUpType) Then Throw ExceptionCls.NotAvailableEX
        Dim L = Login(P.FromMixDrop)
        ' Links only, with Username and ApiKey. A failed reply throws with the result's message,
        ' and ?. gives Nothing when there is no result.
        Dim r = Await MixDropCls.POST_MixDropRemoteUpload(L.Username, L.ApiKey, CStr(FileToUP))
        If Not r.Success Then Throw ExceptionCls.CreateException(r.result?._ErrorMessage, "")
        Return Done(r.result.Url)
    End Function

    Async Function RapidVideoUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, ReportCls As IProgress(Of ReportStatus), token As CancellationToken) As Task(Of json.JSON_UploadResult)
        If Not IsLink(TheUpType) Then Throw ExceptionCls.NotAvailableEX
        Dim L = Login(P.FromRapidVideo)
        ' Links only; ImportFromUrl must return True to pass Checked.
        Return Checked(Await RapidVideoCls.ImportFromUrl(L.Username, L.ApiKey, CStr(FileToUP)))
    End Function

    Async Function VeryStreamUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, ReportCls As IProgress(Of ReportStatus), token As CancellationToken) As Task(Of json.JSON_UploadResult)
        Dim L = Login(P.FromVeryStream)
        ' A link goes through remote upload and must return True. A file is posted as part
        ' "file1", and result.url from the reply becomes the link.
        If IsLink(TheUpType) Then Return Checked(Await VeryStreamCls.RemoteUpload(L.Username, L.ApiKey, CStr(FileToUP)))
        Dim js = Await PostFile(Await VeryStreamCls.GetUploadUrl(L.Username, L.ApiKey), ReadBytes(FileToUP, TheUpType), Filename, "file1", ReportCls, token)
        Return Done(JsonConvert.DeserializeObject(Of json.JSON_VeryStreamUpload)(js, Base.JSONhandler).result.url, js)
    End Function

    Function VidCloudUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, ReportCls As IProgress(Of ReportStatus), token As CancellationToken) As Task(Of json.JSON_UploadResult)
        ' The ?. passes Nothing for a missing login, which VidCloudCls.VidCloudUpload accepts for
        ' both login and key.
        Dim L = Login(P.FromVidCloud)
        Return VidCloudCls.VidCloudUpload(FileToUP, TheUpType, Filename, L?.Username, L?.ApiKey, ReportCls, token)
    End Function

    Async Function SaruchUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, ReportCls As IProgress(Of ReportStatus), token As CancellationToken) As Task(Of json.JSON_UploadResult)
        Dim L = Login(P.FromSaruch)
        ' Builds an Account from the stored login, then fetches a token into APIToken. Rupload and
        ' GetUploadUrl both take this Account, so the token must be set before either call.
        Dim acc As New Account With {.Username = L.Username, .Password = L.Password}
        acc.APIToken = (Await SaruchCls.GetToken(acc)).access_token
        Dim s As New SaruchCls
        If IsLink(TheUpType) Then
            ' The link is sent as a one-element array.
            Await s.Rupload(acc, {CStr(FileToUP)})
            Return Done(Nothing)
        End If
        Dim bytes = ReadBytes(FileToUP, TheUpType)
        ' The size is sent as a decimal string, so 1048576 bytes becomes "1048576". The Object
        ' result is converted to JSON_SaruchGetUploadUrl by this assignment.
        Dim up As json.JSON_SaruchGetUploadUrl = Await s.GetUploadUrl(acc, Filename, CStr(bytes.Length))
        Dim js = Await PostFile(up.upload_url, bytes, Filename, "file", ReportCls, token)
        Return Done(Nothing, js)
    End Function

    Async Function StreamangoUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, ReportCls As IProgress(Of ReportStatus), token As CancellationToken) As Task(Of json.JSON_UploadResult)
        Dim L = Login(P.FromStreamango)
        ' No token is fetched here; the stored ApiKey goes straight into APIToken.
        Dim acc As New Account With {.Username = L.Username, .APIToken = L.ApiKey}
        Dim s As New StreamangoCls
        If IsLink(TheUpType) Then
            ' The link is wrapped as a JSON object string, so a link L is sent as {"link":"L"} in
            ' a one-element array.
            Await s.Rupload(acc, {JsonConvert.SerializeObject(New With {.link = CStr(FileToUP)})})
            Return Done(Nothing)
        End If
        Dim bytes = ReadBytes(FileToUP, TheUpType)
        ' The upload address comes back as an Object and is turned into a string with CStr. The
        ' file is posted as part "file1".
        Dim js = Await PostFile(CStr(Await s.GetUploadUrl(acc, Filename, CStr(bytes.Length))), bytes, Filename, "file1", ReportCls, token)
        ' The reply is read with the same JSON class as VeryStream's, and its result.url is the
        ' link.
        Return Done(JsonConvert.DeserializeObject(Of json.JSON_VeryStreamUpload)(js, Base.JSONhandler).result.url, js)
    End Function

    Async Function PushBulletUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, ReportCls As IProgress(Of ReportStatus), token As CancellationToken) As Task(Of json.JSON_UploadResult)
        ' Files only. UploadFile reserves an upload with the name and an octet-stream type; the
        ' bytes are then posted to upload_url, and file_url is returned.
        If IsLink(TheUpType) Then Throw ExceptionCls.NotAvailableEX
        Dim up = Await PushBulletCls.UploadFile(Login(P.FromPushBullet).Password, Filename, "application/octet-stream")
        Await PostFile(up.upload_url, ReadBytes(FileToUP, TheUpType), Filename, "file", ReportCls, token)
        Return Done(up.file_url)
    End Function

    Async Function DracoonUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, ReportCls As IProgress(Of ReportStatus), token As CancellationToken) As Task(Of json.JSON_UploadResult)
        If IsLink(TheUpType) Then Throw ExceptionCls.NotAvailableEX
        Dim L = Login(P.FromDracoon)
        ' UploadFile needs a file on disk, so a byte array or stream is first written to the temp
        ' folder under Filename. That overwrites any file of the same name there.
        Dim path = If(TheUpType = Enums.SentFileType.LocalPath, CStr(FileToUP), IO.Path.Combine(IO.Path.GetTempPath, Filename))
        If TheUpType <> Enums.SentFileType.LocalPath Then File.WriteAllBytes(path, ReadBytes(FileToUP, TheUpType))
        Dim tok = (Await DracoonCls.Get_Token(L.Username, L.Password)).token
        ' The stored ApiKey is converted with CInt, so a non-numeric value throws
        ' InvalidCastException. The size is the file's length as a string.
        Dim up = Await DracoonCls.GetUploadUrl("https://dracoon.team", tok, CInt(L.ApiKey), Filename, CStr(New FileInfo(path).Length))
        Await DracoonCls.UploadFile(up, New FileInfo(path))
        Return Done(Nothing)
    End Function
#End Region

#Region "Services no class has request code for"
    ''' <summary>
    ''' These functions take the same arguments as the working ones, so every service can be called
    ''' the same way. Each ignores its arguments and calls NotAvailable, which throws during the
    ''' call.
    ''' </summary>
    Function KoofrUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, ReportCls As IProgress(Of ReportStatus), token As CancellationToken) As Task(Of json.JSON_UploadResult)
        Return NotAvailable()
    End Function
    Function HiDriveUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, ReportCls As IProgress(Of ReportStatus), token As CancellationToken) As Task(Of json.JSON_UploadResult)
        Return NotAvailable()
    End Function
    Function DriveOnWeb_Upload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, ReportCls As IProgress(Of ReportStatus), token As CancellationToken) As Task(Of json.JSON_UploadResult)
        Return NotAvailable()
    End Function
    Function PowerFolderUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, ReportCls As IProgress(Of ReportStatus), token As CancellationToken) As Task(Of json.JSON_UploadResult)
        Return NotAvailable()
    End Function
    Function OpenDriveUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, ReportCls As IProgress(Of ReportStatus), token As CancellationToken) As Task(Of json.JSON_UploadResult)
        Return NotAvailable()
    End Function
    Function OwnDriveUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, ReportCls As IProgress(Of ReportStatus), token As CancellationToken) As Task(Of json.JSON_UploadResult)
        Return NotAvailable()
    End Function
    Function SmartFileUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, ReportCls As IProgress(Of ReportStatus), token As CancellationToken) As Task(Of json.JSON_UploadResult)
        Return NotAvailable()
    End Function
    Function FourSharedUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, ReportCls As IProgress(Of ReportStatus), token As CancellationToken) As Task(Of json.JSON_UploadResult)
        Return NotAvailable()
    End Function
    Function MagentaCLOUDupload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, ReportCls As IProgress(Of ReportStatus), token As CancellationToken) As Task(Of json.JSON_UploadResult)
        Return NotAvailable()
    End Function
    Function StorageMadeEasyUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, ReportCls As IProgress(Of ReportStatus), token As CancellationToken) As Task(Of json.JSON_UploadResult)
        Return NotAvailable()
    End Function
    Function MyDriveUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, ReportCls As IProgress(Of ReportStatus), token As CancellationToken) As Task(Of json.JSON_UploadResult)
        Return NotAvailable()
    End Function
    Function SwissDiskUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, ReportCls As IProgress(Of ReportStatus), token As CancellationToken) As Task(Of json.JSON_UploadResult)
        Return NotAvailable()
    End Function
    Function oCloudUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, ReportCls As IProgress(Of ReportStatus), token As CancellationToken) As Task(Of json.JSON_UploadResult)
        Return NotAvailable()
    End Function
    Function FilesUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, ReportCls As IProgress(Of ReportStatus), token As CancellationToken) As Task(Of json.JSON_UploadResult)
        Return NotAvailable()
    End Function
    Function TeraCloudUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, ReportCls As IProgress(Of ReportStatus), token As CancellationToken) As Task(Of json.JSON_UploadResult)
        Return NotAvailable()
    End Function
    Function AllSyncUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, ReportCls As IProgress(Of ReportStatus), token As CancellationToken) As Task(Of json.JSON_UploadResult)
        Return NotAvailable()
    End Function
    Function AllwayCloudUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, ReportCls As IProgress(Of ReportStatus), token As CancellationToken) As Task(Of json.JSON_UploadResult)
        Return NotAvailable()
    End Function
    Function MediafireUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, ReportCls As IProgress(Of ReportStatus), token As CancellationToken) As Task(Of json.JSON_UploadResult)
        Return NotAvailable()
    End Function
    Function FembedUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, ReportCls As IProgress(Of ReportStatus), token As CancellationToken) As Task(Of json.JSON_UploadResult)
        Return NotAvailable()
    End Function
    Function FileBaseUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, ReportCls As IProgress(Of ReportStatus), token As CancellationToken) As Task(Of json.JSON_UploadResult)
        Return NotAvailable()
    End Function
    Function FlipDriveUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, ReportCls As IProgress(Of ReportStatus), token As CancellationToken) As Task(Of json.JSON_UploadResult)
        Return NotAvailable()
    End Function
#End Region

End Module
