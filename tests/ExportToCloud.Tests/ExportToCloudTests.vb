Imports ExportToCloud
Imports ExportToCloud.Enums
Imports StandInServer
Imports Login = CloudsLoginAPI.Model.CustomLogin
Imports Provider = CloudsLoginAPI.Enums.Provider

''' <summary>
''' Sends files and links through EClient, as the program does, to the clouds of the stand-in server,
''' and checks what each cloud then holds.
''' </summary>
Public Class ExportToCloudTests

    ''' <summary>
    ''' A shared initializer runs once for the class, so every test here uses one server, one logins
    ''' file and one client.
    ''' </summary>
    Private Shared ReadOnly Client As IClient = Start()

    ''' <summary>Starts the stand-in server and an EClient over a logins store holding one login per provider.</summary>
    Private Shared Function Start() As IClient
        Dim srv As New Server(Server.FreePort())
        Environment.SetEnvironmentVariable("EXPORTTOCLOUD_SERVICE_ROOT", CloudService.Root)
        ' A fresh GUID-named temp folder gives each run an empty logins file.
        Dim db = IO.Path.Combine(IO.Path.GetTempPath(), "ExportToCloudTests-" & Guid.NewGuid.ToString("N"), "CLogins.db")
        Dim c As New EClient(db)
        ' The logins are written straight through LiteDB into a collection named after the type,
        ' "CustomLogin". This is the name the logins stub's Use opens, so GetCustomLoginByID finds
        ' these rows. The Using block closes the file before any test opens it.
        Using lite As New LiteDB.LiteDatabase(New LiteDB.ConnectionString With {.Filename = db})
            Dim col = lite.GetCollection(Of Login)(GetType(Login).Name)
            For Each p As Provider In [Enum].GetValues(GetType(Provider))
                ' There is one login per provider, its _id the enum member's name, such as
                ' "FromDropbox".
                col.Insert(New Login With {._id = p.ToString, .Provider = p, .Username = "user", .Password = "secret", .ApiKey = "1"})
            Next
            ' The ID ExportClient reads Yandex's login by.
            col.Insert(New Login With {._id = "szzTiP35lTSjPeVI9uG", .Provider = Provider.FromYandex, .Username = "user", .Password = "token"})
        End Using
        Return c
    End Function

    ''' <summary>A source of the given kind holding Bytes, named Name.</summary>
    Private Shared Function Source(kind As SentFileType, name As String, bytes As Byte()) As Object
        ' LocalPath writes a temp file whose name starts with a GUID, so runs and tests never
        ' collide.
        Select Case kind
            Case SentFileType.LocalPath
                Dim path = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid.ToString("N") & "-" & name)
                IO.File.WriteAllBytes(path, bytes)
                Return path
            Case SentFileType.BytesArray
                Return bytes
            Case SentFileType.Stream
                Return New IO.MemoryStream(bytes)
            Case Else
                Return CloudService.Serve(name, bytes)
        End Select
    End Function

    Private Shared Sub AssertHolds(host As String, bytes As Byte())
        ' Files are matched by content, not by name, since each test's bytes are unique.
        Assert.Contains(CloudService.Files(host), Function(f) f.Bytes.SequenceEqual(bytes))
    End Sub

    Private Shared Function NewBytes() As Byte()
        ' The GUID makes these bytes differ from every other test's, so on the shared server
        ' AssertHolds cannot match a file an earlier test left.
        Return Text.Encoding.UTF8.GetBytes("content " & Guid.NewGuid.ToString)
    End Function

    <Theory>
    <InlineData(CloudEnum.VidCloud, SentFileType.LocalPath, "api.vidcloud.co")>
    <InlineData(CloudEnum.Yandex, SentFileType.Url, "cloud-api.yandex.net")>
    Public Async Function ExportTo_SendsToTheCloud(cloud As CloudEnum, kind As SentFileType, host As String) As Task
        Dim bytes = NewBytes(), name = Guid.NewGuid.ToString("N") & ".bin"
        ' ExportTo chooses the provider from the CloudEnum value.
        Dim res = Await Client.Export.ExportTo(cloud, Source(kind, name, bytes), kind, name)
        Assert.True(res.Success)
        AssertHolds(host, bytes)
    End Function

    <Theory>
    <InlineData("DropboxUpload", SentFileType.Url, "api.dropboxapi.com")>
    <InlineData("pCloudUpload", SentFileType.Url, "api.pcloud.com")>
    <InlineData("MirroredUpload", SentFileType.Url, "www.mirrored.to")>
    <InlineData("YandexUpload", SentFileType.LocalPath, "cloud-api.yandex.net")>
    <InlineData("ZohoUpload", SentFileType.Stream, "apidocs.zoho.com")>
    <InlineData("BoxUpload", SentFileType.BytesArray, "upload.box.com")>
    <InlineData("BackBlazeUpload", SentFileType.LocalPath, "api.backblazeb2.com")>
    <InlineData("CloudinaryUpload", SentFileType.BytesArray, "api.cloudinary.com")>
    <InlineData("DailymotionUpload", SentFileType.LocalPath, "api.dailymotion.com")>
    <InlineData("DDLtoUpload", SentFileType.Url, "ddl.to")>
    <InlineData("DepositfilesUpload", SentFileType.LocalPath, "depositfiles.com")>
    <InlineData("GettUpload", SentFileType.BytesArray, "api.ge.tt")>
    <InlineData("JetLoadUpload", SentFileType.Url, "jetload.net")>
    <InlineData("MixDropUpload", SentFileType.Url, "api.mixdrop.co")>
    <InlineData("RapidVideoUpload", SentFileType.Url, "api.rapidvideo.com")>
    <InlineData("VeryStreamUpload", SentFileType.LocalPath, "api.verystream.com")>
    <InlineData("VidCloudUpload", SentFileType.Url, "api.vidcloud.co")>
    <InlineData("SaruchUpload", SentFileType.BytesArray, "api.saruch.co")>
    <InlineData("StreamangoUpload", SentFileType.Url, "api.fruithosted.net")>
    <InlineData("PushBulletUpload", SentFileType.LocalPath, "api.pushbullet.com")>
    <InlineData("DracoonUpload", SentFileType.BytesArray, "dracoon.team")>
    Public Async Function Providers_SendToTheCloud(method As String, kind As SentFileType, host As String) As Task
        Dim bytes = NewBytes(), name = Guid.NewGuid.ToString("N") & ".bin"
        ' CallByName resolves the method named in InlineData at run time and passes source, kind
        ' and name plus Nothing for the last two parameters. A renamed provider method therefore
        ' fails only when its case runs.
        Dim res As json.JSON_UploadResult = Await CallByName(Client.Providers, method, CallType.Method, Source(kind, name, bytes), kind, name, Nothing, Nothing)
        Assert.True(res.Success)
        AssertHolds(host, bytes)
    End Function

    <Fact>
    Public Async Function DropboxSaveUrl_SavesIntoTheGivenFolder() As Task
        Dim bytes = NewBytes(), name = Guid.NewGuid.ToString("N") & ".bin"
        Assert.Equal(True, Await DropboxCls.SaveUrl(CloudService.Serve(name, bytes), "/Docs", name, "token"))
        Assert.Contains(CloudService.Files("api.dropboxapi.com"), Function(f) f.Name = "Docs/" & name AndAlso f.Bytes.SequenceEqual(bytes))
    End Function

    <Fact>
    Public Async Function ACloudsErrorReply_ThrowsExportToCloudException() As Task
        Dim missing = CloudService.Root & "/files/missing.bin"
        Dim ex = Await Assert.ThrowsAsync(Of ExportToCloudException)(Function() Client.Providers.MirroredUpload(missing, SentFileType.Url, "missing.bin"))
        Assert.Contains("missing.bin", ex.Message)
    End Function
End Class
