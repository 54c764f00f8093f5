Imports DorsaRa

''' <summary>DorsaRa's public calls against the UploadMagnet stand-in, as the program signs in and uploads, with the account that a person trying it by hand has.</summary>
Public Class XClientTests
    Implements IDisposable

    Private ReadOnly Server As New StandInServer.Server(StandInServer.Server.FreePort())
    Private ReadOnly Site As StandInServer.UploadMagnetService = Server.Get(Of StandInServer.UploadMagnetService)()

    Public Sub New()
        Environment.SetEnvironmentVariable("UPLOADMAGNET_BASE", Server.BaseUrl & "/uploadmagnet")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Server.Dispose()
    End Sub

    ''' <summary>
    ''' Polls up to 200 times with 50 ms waits, roughly 10 seconds, until percent reaches 100. If it
    ''' never does, the timeout message carries CheckFile's wording of the job's state.
    ''' </summary>
    Private Shared Async Function Finished(client As XClient, jobID As String) As Task(Of JSON.JSON_RemoteUploadStatus)
        For i = 1 To 200
            Dim status = Await client.RemoteUploadStatus(jobID)
            If status.percent = 100 Then Return status
            Await Task.Delay(50)
        Next
        Throw New TimeoutException(Await client.CheckFile(jobID))
    End Function

    <Fact>
    Public Async Function SignInLinkHostAndRemoteUpload() As Task
        ' 300000 bytes cycling through 0 to 250 (byte 251 is 0 again), so a shifted or cut-short
        ' copy fails the full-array comparison.
        Dim data = Enumerable.Range(0, 300000).Select(Function(i) CByte(i Mod 251)).ToArray()
        Dim source = Site.AddSourceFile("movie.zip", data)

        Dim client As New XClient(Await GetToken.GetToken("user@example.com", "password123"))
        ' The arguments are: upload allowed, download not, and make it the default host.
        Assert.True(Await client.SetFileShareLogins(UPMutilities.FileShareServiceEnum.mediafire, "user@example.com", "password123", True, False, True))
        Dim stored = Site.FindUser("user@example.com")
        Dim mediaFire = Server.Get(Of StandInServer.MediaFireService)().FindAccount("user@example.com")
        Dim info = Await client.UserInfo()
        Assert.Equal(stored.ApiKey, info.APIKey)

        Dim job = Await client.RemoteUpload(source, UPMutilities.FileShareServiceEnum.mediafire)
        Assert.True(job.Success)
        Dim status = Await Finished(client, job.JobID)
        Assert.Equal(data.Length, status.uploaded)
        Assert.Equal("finished", Await client.CheckFile(job.JobID))
        ' The MediaFire account of the mediafire host login holds the fetched file.
        Assert.Equal(data, mediaFire.FindFile("movie.zip").Data)

        Dim id = Await client.GetFileID(status.XmirrorFileUrl)
        Dim meta = Await client.FileMetadata(id.FileID)
        ' The metadata's single file lists a single link: the same host URL GetFileID gave, under
        ' site "mf".
        Assert.Equal(id.FileShareUrl, meta.files.Single().links.Single().link)
        Assert.Equal("mf", meta.files.Single().links.Single().site)
        Using http As New Net.Http.HttpClient
            Assert.Equal(data, Await http.GetByteArrayAsync(Await client.DirectLink(status.XmirrorFileUrl)))
        End Using

        ' The second upload goes through the API-key route, with no session.
        Dim apiJob = Await client.APIRemoteUpload(info.APIKey, source, UPMutilities.FileShareTagEnum.MediaFire)
        Assert.Equal("movie.zip", (Await Finished(client, apiJob)).filename)
        ' Two files, one from each upload route, on both the account and the MediaFire side.
        Assert.Equal(2, stored.Files.Count)
        Assert.Equal(2, mediaFire.Files.Where(Function(f) f.Name = "movie.zip").Count)
    End Function

    <Fact>
    Public Async Function WrongPasswordGivesNoSessionAndCallsFail() As Task
        Dim session = Await GetToken.GetToken("user@example.com", "wrong")
        ' A wrong password yields an empty hash rather than an exception. The failure only shows
        ' on the first session call, as "Not logged in".
        Assert.Equal("", session.LoginUHash)
        Dim ex = Await Assert.ThrowsAsync(Of DorsaRaException)(Function() New XClient(session).UserInfo())
        Assert.Equal("Not logged in", ex.Message)
    End Function
End Class
