Imports DorsaRa.JSON
Imports System.Net.Http
Imports Newtonsoft.Json

''' <summary>
''' The site calls that XClient hands itself to. Each session call posts the login session's
''' cookies and user hash; a failed reply throws DorsaRaException.
''' </summary>
Public Module UPMfunctions

    ''' <summary>
    ''' The site base: the environment variable UPLOADMAGNET_BASE, else the real site.
    ''' </summary>
    Public ReadOnly Property SiteBase As String
        Get
            ' The variable is read on every access and never cached, so setting UPLOADMAGNET_BASE
            ' before a call redirects every call made after it.
            Dim env = Environment.GetEnvironmentVariable("UPLOADMAGNET_BASE")
            Return If(String.IsNullOrEmpty(env), "https://www.uploadmagnet.com", env.TrimEnd("/"c))
        End Get
    End Property

    ''' <summary>
    ''' Each call builds a fresh handler and client. When the session's container is passed, its
    ''' login cookies go out with the request and any cookies the reply sets are stored back into
    ''' it; otherwise a throwaway container is used.
    ''' </summary>
    Private Async Function Send(request As Func(Of HttpClient, Task(Of HttpResponseMessage)), Optional cookies As Net.CookieContainer = Nothing) As Task(Of String)
        Using Handler As New HttpClientHandler With {.UseCookies = True, .CookieContainer = If(cookies, New Net.CookieContainer)}
            Using Client As New HttpClient(Handler)
                ' The delegate only builds the request on the client it is given, so Send alone
                ' owns the client's lifetime. The body must be read here, before the Using blocks
                ' dispose the client.
                Dim Response = Await request(Client)
                Dim Body = Await Response.Content.ReadAsStringAsync
                ' The body is read before the status check, so a failed reply raises an exception
                ' built from the site's text and the numeric status code, such as "404". A
                ' successful body is returned raw for the caller to parse.
                If Not Response.IsSuccessStatusCode Then Throw ExceptionCls.CreateException(Body, CInt(Response.StatusCode).ToString)
                Return Body
            End Using
        End Using
    End Function

    ''' <summary>
    ''' fields holds name/value pairs laid flat, so ("id", "42") posts id=42. It must have an even
    ''' number of entries, or fields(i + 1) runs past the end.
    ''' </summary>
    Private Function PostSession(client As XClient, page As String, ParamArray fields() As String) As Task(Of String)
        ' uhash is added first. Dictionary.Add throws ArgumentException when a field repeats a
        ' name, including "uhash".
        Dim Form As New Dictionary(Of String, String) From {{"uhash", client.UserLoginHash}}
        For i = 0 To fields.Length - 1 Step 2
            Form.Add(fields(i), fields(i + 1))
        Next
        ' The form is posted url-encoded to SiteBase & "/php/" & page, using the client's cookie
        ' container.
        Return Send(Function(http) http.PostAsync(SiteBase & "/php/" & page, New FormUrlEncodedContent(Form)), client.cooky)
    End Function

    Public Async Function getUserInfo(client As XClient) As Task(Of JSON_UserInfo)
        Return JsonConvert.DeserializeObject(Of JSON_UserInfo)(Await PostSession(client, "user_info.php"))
    End Function

    ''' <summary>Stores a file host's login under the account; the service goes by its id.</summary>
    Public Async Function setFileShareAccount(client As XClient, FileShareService As UPMutilities.FileShareServiceEnum, Email As String, Password As String, Upload As Boolean, Download As Boolean, SetDefault As Boolean) As Task(Of Boolean)
        ' The host goes as its enum's numeric value and each flag as "1" or "0". Only Success is
        ' taken from the reply.
        Dim Reply = JsonConvert.DeserializeObject(Of JSON_RemoteUpload)(Await PostSession(client, "filehost_login.php",
            "site_id", CInt(FileShareService).ToString, "email", Email, "password", Password,
            "upload", If(Upload, "1", "0"), "download", If(Download, "1", "0"), "default", If(SetDefault, "1", "0")))
        Return Reply.Success
    End Function

    ''' <summary>Starts a remote upload with the API key alone; returns the job id.</summary>
    Public Async Function apiRemoteUpload(ApiKey As String, Url As String, siteTag As String) As Task(Of String)
        ' This call uses no session and no cookies; the key sits in the path. Url is escaped so
        ' that its own ? and & cannot split the query; siteTag is inserted as it stands.
        Dim Reply = Await Send(Function(http) http.GetAsync(String.Format("{0}/uapi/{1}/?url={2}&sites={3}", SiteBase, ApiKey, Uri.EscapeDataString(Url), siteTag)))
        Return JsonConvert.DeserializeObject(Of JSON_RemoteUpload)(Reply).JobID
    End Function

    Public Async Function remoteUpload(client As XClient, UploadTo As UPMutilities.FileShareServiceEnum, Url As String) As Task(Of JSON_RemoteUpload)
        Return JsonConvert.DeserializeObject(Of JSON_RemoteUpload)(Await PostSession(client, "remote_upload.php", "site_id", CInt(UploadTo).ToString, "url", Url))
    End Function

    Public Async Function remoteUploadStatus(client As XClient, JobID As String) As Task(Of JSON_RemoteUploadStatus)
        Return JsonConvert.DeserializeObject(Of JSON_RemoteUploadStatus)(Await PostSession(client, "remote_status.php", "id", JobID))
    End Function

    Public Function getDirectLink(client As XClient, XfileShareUrl As String) As Task(Of String)
        ' The reply body is returned as unparsed text, the direct address itself.
        Return PostSession(client, "direct_link.php", "url", XfileShareUrl)
    End Function

    Public Async Function getFileID(client As XClient, XfileMirrorUrl As String) As Task(Of JSON_FileID)
        Return JsonConvert.DeserializeObject(Of JSON_FileID)(Await PostSession(client, "file_id.php", "url", XfileMirrorUrl))
    End Function

    Public Async Function fileMetadata(client As XClient, FileID As String) As Task(Of JSON_FileMetadata)
        ' The file id travels in a form field named "codes".
        Return JsonConvert.DeserializeObject(Of JSON_FileMetadata)(Await PostSession(client, "metadata.php", "codes", FileID))
    End Function

    ''' <summary>The job's state as the site words it.</summary>
    Public Function checkFile(client As XClient, JobID As String) As Task(Of String)
        ' The raw reply text is returned; for a completed job the tests expect "finished".
        Return PostSession(client, "check_file.php", "id", JobID)
    End Function

End Module
