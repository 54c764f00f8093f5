Imports MediaFire_Explorer
Imports StandInServer
Imports Login = CloudsLoginAPI.Model.CustomLogin
Imports Provider = CloudsLoginAPI.Enums.Provider

''' <summary>Sending a file of the account to other services, and remote upload of URLs, from the window.</summary>
Public Class SendToTests
    Implements IDisposable

    Private ReadOnly Bytes As Byte() = Text.Encoding.UTF8.GetBytes("send " & Guid.NewGuid.ToString)
    ''' <summary>
    ''' The name is unique, so the Single lookup in SignedInWithFileSelected and the "web-" and
    ''' "um-" file names never meet a file left by another test.
    ''' </summary>
    Private ReadOnly Name As String = Guid.NewGuid.ToString("N") & ".bin"
    Private ReadOnly Acc As MfAccount = NewAccount()
    ''' <summary>
    ''' SignedInWithFileSelected sets this. Dispose does not use it: Window.Close closes every open
    ''' form.
    ''' </summary>
    Private Form As MainForm

    Public Sub Dispose() Implements IDisposable.Dispose
        ' After the forms are closed, the UploadMagnet rows are emptied so a key inserted by one
        ' test is never read by the next.
        Window.Close()
        Logins(Sub(db) db.GetCollection(Of CloudsLoginAPI.Model.UploadMagnet)("UploadMagnet").DeleteAll())
    End Sub

    ''' <summary>The program's logins store (the file its code opens), for the test to fill; on a first run, before the program made its folder.</summary>
    Private Shared Sub Logins(act As Action(Of LiteDB.LiteDatabase))
        ' CreateDirectory does nothing when the folder already exists. On a first run it lets the
        ' database file be created before the program has made its folder.
        IO.Directory.CreateDirectory(Application.StartupPath & "\Settings")
        ' The database is opened and disposed on each call, so the file is not held open when the
        ' program opens it.
        Using db As New LiteDB.LiteDatabase(New LiteDB.ConnectionString With {.Filename = Application.StartupPath & "\Settings\CLogins.db"})
            act(db)
        End Using
    End Sub

    ''' <summary>Signs in, with logins stored for the clouds, and selects the account's file.</summary>
    Private Function SignedInWithFileSelected() As MainForm
        ' Upsert keyed by the provider's name keeps one login row per cloud, however many tests
        ' run.
        Logins(Sub(db)
                   For Each p In {Provider.FromDropbox, Provider.FromPCloud, Provider.FromMirrored}
                       db.GetCollection(Of Login)("CustomLogin").Upsert(New Login With {._id = p.ToString, .Provider = p, .Username = "user", .Password = "token", .ApiKey = "key"})
                   Next
               End Sub)
        ' The file is stored before signing in, so it is among the root nodes listed once the
        ' sign-in completes.
        Acc.AddFile(Name, Bytes)
        Form = Open()
        SignIn(Form, Acc.Email, Acc.Password)
        ' Single fails the test if the file is missing or listed twice. The send commands act on
        ' this selected node.
        Form.GrandRoot.Nodes.Cast(Of CustomsItemNode).Single(Function(n) n._Name = Name).Selected = True
        Return Form
    End Function

    Private Function Holds(host As String) As Boolean
        Return CloudService.Files(host).Any(Function(f) f.Bytes.SequenceEqual(Bytes))
    End Function

    <Theory>
    <InlineData(0, "api.dropboxapi.com", "Dropbox : Save from mediafire(URL) Done")>
    <InlineData(1, "api.pcloud.com", "PCloud : Save from mediafire(URL) Done")>
    <InlineData(2, "www.mirrored.to", "mirrored : Save from mediafire(URL) Done")>
    Public Sub SendToACloudLandsTheFileThere(item As Integer, host As String, status As String)
        Dim f = SignedInWithFileSelected()
        ' The index in each InlineData row picks from this array, so its order must stay Dropbox
        ' 0, pCloud 1, Mirrored 2.
        Dim items As ToolStripItem() = {f.MB_Dropbox, f.MB_PCloud, f.B_SendToMirrored}
        items(item).PerformClick()
        ' The wait ends on the exact completion status. After that the host must hold the bytes,
        ' and no message box may have been answered.
        PumpUntil(Function() f.L_status.Text = status)
        Assert.True(Holds(host))
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub SendToFembedSaysItIsNotAvailable()
        Dim f = SignedInWithFileSelected()
        f.MB_Fembed.PerformClick()
        ' The refusal comes as a message box. Window's watcher answers it and records its text in
        ' Messages.
        PumpUntil(Function() Messages.Count > 0)
        Assert.Contains("not available", Messages(0))
    End Sub

    <Fact>
    Public Sub ExportToSendsTheDirectLinkAndSaysWhenACloudIsNotHandled()
        Dim f = SignedInWithFileSelected()
        ' Entries are looked up by their text. Single fails if an entry is missing or doubled.
        Dim Item = Function(t As String) f.TSDDB_ExportTo.DropDownItems.Cast(Of ToolStripItem).Single(Function(i) i.Text = t)
        Item("VidCloud").PerformClick()
        PumpUntil(Function() f.L_status.Text.StartsWith("VidCloud : Exported"))
        Assert.True(Holds("api.vidcloud.co"))
        ' Dropbox is listed in the drop-down too, but Export To answers it with a message instead
        ' of a transfer.
        Item("Dropbox").PerformClick()
        PumpUntil(Function() Messages.Count > 0)
        Assert.Contains("Export To does not handle this cloud", Messages(0))
    End Sub

    <Fact>
    Public Sub SendToIDMHandsTheDirectLinkAndOutputFolder()
        Dim f = SignedInWithFileSelected()
        ' The option is set before the click. The link handed over must then carry this same
        ' folder as its LocalPath.
        ReadOnlySettings.opt.IDMoutput = "/tmp/idm-out"
        f.B_SendToIDM.PerformClick()
        PumpUntil(Function() IDManLib.CIDMLinkTransmitter.Sent.Any(Function(s) s.LocalFileName = Name))
        ' Last takes the newest record for this file name.
        Dim sent = IDManLib.CIDMLinkTransmitter.Sent.Last(Function(s) s.LocalFileName = Name)
        Assert.Equal("/tmp/idm-out", sent.LocalPath)
        Using wc As New Net.WebClient
            ' Downloading the handed-over URL must return the stored bytes, so it has to be a
            ' direct link to the file.
            Assert.Equal(Bytes, wc.DownloadData(sent.Url))
        End Using
    End Sub

    <Fact>
    Public Sub UploadUrlFetchesTheUrlsIntoTheFolderAndReportsThem()
        Dim f = SignedInWithFileSelected()
        Dim url = CloudService.Serve("web-" & Name, Bytes)
        ' The dialog is modal and blocks the click below, so its action is queued first. The
        ' action fills the box with the URL and closes the dialog.
        OnDialog(Of _AddUrls)(Sub(d)
                                  d.T_UrlsLines.Text = url
                                  d.Close()
                              End Sub)
        f.MB_UploadUrl.PerformClick()
        ' The status names the uploaded file in angle brackets. The account must then hold the
        ' bytes, and the tree must list the new file.
        PumpUntil(Function() f.L_status.Text = $"<web-{Name}> Uploaded")
        Assert.Equal(Bytes, Acc.FindFile("web-" & Name).Data)
        Assert.Contains(f.GrandRoot.Nodes.Cast(Of CustomsItemNode), Function(n) n._Name = "web-" & Name)
    End Sub

    <Fact>
    Public Sub UploadUrlGoesThroughUploadMagnetWithItsApiKeyIntoTheAccount()
        ' The UploadMagnet user gets a unique email, so its host logins and key belong to this
        ' test alone.
        Dim um = Stand.Get(Of UploadMagnetService)().AddUser($"m{Guid.NewGuid():N}@example.com", "pw")
        ' The mediafire host login that Preferences -> RemoteUpload links: the signed-in account.
        um.HostLogins(DorsaRa.UPMutilities.FileShareServiceEnum.mediafire) = New UploadMagnetService.HostLogin With {.Email = Acc.Email, .Password = Acc.Password, .Upload = True, .Default = True}
        ' Only this key is selected: one an earlier test kept would be read in its place.
        Logins(Sub(db)
                   ' Deleting before inserting leaves exactly one row in the collection.
                   db.GetCollection(Of CloudsLoginAPI.Model.UploadMagnet)("UploadMagnet").DeleteAll()
                   db.GetCollection(Of CloudsLoginAPI.Model.UploadMagnet)("UploadMagnet").Insert(
                       New CloudsLoginAPI.Model.UploadMagnet With {.ApiKey = um.ApiKey, ._TheDefaultMark = "Selected"})
               End Sub)
        ' The logins and the key are written before the form opens and signs in.
        Dim f = SignedInWithFileSelected()
        Dim url = CloudService.Serve("um-" & Name, Bytes)
        OnDialog(Of _AddUrls)(Sub(d)
                                  d.T_UrlsLines.Text = url
                                  d.Close()
                              End Sub)
        f.MB_UploadUrl.PerformClick()
        ' The wait ends once the fetched file reaches the account, then its bytes are compared.
        ' The UploadMagnet status line is awaited after that.
        PumpUntil(Function() Acc.FindFile("um-" & Name) IsNot Nothing)
        Assert.Equal(Bytes, Acc.FindFile("um-" & Name).Data)
        PumpUntil(Function() f.L_status.Text.StartsWith("UploadMagnet : <"))
    End Sub
End Class
