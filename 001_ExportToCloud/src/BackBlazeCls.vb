' Talks to the Backblaze B2 v1 API in three stages: an account authorization that yields the
' account id, API URL and token; calls on that API URL with that token, such as listing buckets
' and fetching an upload URL for one bucket; and the upload itself, which goes to the separate
' upload URL under its own token. Get_Token has to run first, because GET_ListBuckets and
' BackBlazeUpload need its apiUrl and authorizationToken, and the upload needs a bucket id such as
' one from the bucket list. BackBlazeUpload hashes the bytes and builds progress-reporting content
' through HttpClientWrapper. It then posts that content and deserializes the JSON reply into an
' upload result.
Imports System.Net.Http
Imports System.Net.Http.Formatting
Imports System.Net.Http.Headers
Imports System.Net.Http.Handlers
Imports System.Threading

Public Class BackBlazeCls

    ''' <summary>
    ''' login  to account, get Authorization token, apiUrl
    ''' </summary>
    ''' <param name="Key_ID">Application key id</param>
    ''' <param name="Application_Key">Application key</param>
    Public Shared Async Function Get_Token(Key_ID As String, Application_Key As String) As Task(Of json.JSON_BackBlazeAuthorizeAccount)
        ' The credential is the key id and the key joined by a colon, passed through as64, and
        ' sent after the "Basic " scheme in the Authorization header below.
        Dim Authorization As String = as64(Key_ID & ":" & Application_Key)
        Dim mcHeader As List(Of KeyValuePair(Of String, String)) = New List(Of KeyValuePair(Of String, String))

        mcHeader.Add(New KeyValuePair(Of String, String)("Authorization", "Basic " & Authorization))
        Dim URL As String = "https://api.backblazeb2.com/b2api/v1/b2_authorize_account"
        ' The GET carries no query values, and the reply is deserialized into the account id, API
        ' URL and token that later calls need.
        Dim TheResult = Await HttpClientWrapper.HttpClient_GETRequest(Of json.JSON_BackBlazeAuthorizeAccount)(URL, Nothing, mcHeader)
        Return TheResult
    End Function

    ''' <summary>
    ''' Get whole list of BUckets
    ''' </summary>
    ''' <param name="AccountID">The Account ID which we get from previous step</param>
    ''' <param name="APIUrl">The API url which we get from previous step</param>
    ''' <param name="AccessToken">Access Token provided in previous step</param>
    Public Shared Async Function GET_ListBuckets(AccountID As String, APIUrl As String, AccessToken As String) As Task(Of json.JSON_BackBlazeListBuckets)
        Dim keyValues As New Dictionary(Of String, Object)
        keyValues.Add("accountId", AccountID)

        Dim mcHeader As List(Of KeyValuePair(Of String, String)) = New List(Of KeyValuePair(Of String, String))
        ' After authorization the raw token goes into Authorization with no scheme prefix, unlike
        ' the Basic header used by Get_Token.
        mcHeader.Add(New KeyValuePair(Of String, String)("Authorization", AccessToken))
        ' APIUrl comes from the authorize reply, so the path is appended to that account's own API
        ' host.
        Dim URL As String = APIUrl & "/b2api/v1/b2_list_buckets"
        ' The accountId entry in keyValues becomes the body of the POST.
        Dim TheResult = Await HttpClientWrapper.HttpClient_POSTRequest(Of json.JSON_BackBlazeListBuckets)(URL, keyValues, mcHeader)

        Return TheResult
    End Function

    ''' <summary>
    '''  Get the Upload URL
    ''' </summary>
    Private Shared Async Function GETUploadUrl(BucketID As String, APIUrl As String, AccessToken As String) As Task(Of json.JSON_BackBlazeGetUploadUrl)

        Dim keyValues As New Dictionary(Of String, Object)()
        keyValues.Add("bucketId", BucketID)
        Dim mcHeader As List(Of KeyValuePair(Of String, String)) = New List(Of KeyValuePair(Of String, String))

        mcHeader.Add(New KeyValuePair(Of String, String)("Authorization", AccessToken))

        Dim URL As String = APIUrl & "/b2api/v1/b2_get_upload_url"
        ' The reply holds an upload URL plus a separate authorization token, and only the upload
        ' request uses that token.
        Dim TheResult = Await HttpClientWrapper.HttpClient_POSTRequest(Of json.JSON_BackBlazeGetUploadUrl)(URL, keyValues, mcHeader)
        Return TheResult
    End Function

    Public Shared Async Function BackBlazeUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, AccessToken As String, BucketID As String, APIUrl As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As CancellationToken = Nothing) As Task(Of json.JSON_UploadResult)

        Dim TheResult As New json.JSON_UploadResult
        'A Bucket ID is required, an getBucket must be called
        Dim UploadUrl = Await GETUploadUrl(BucketID, APIUrl, AccessToken)

        Dim keyValues As New Dictionary(Of String, Object)
        keyValues.Add("file", FileToUP)

        Dim mcHeader As List(Of KeyValuePair(Of String, String)) = New List(Of KeyValuePair(Of String, String))
        mcHeader.Add(New KeyValuePair(Of String, String)("Authorization", UploadUrl.authorizationToken))

        mcHeader.Add(New KeyValuePair(Of String, String)("X-Bz-File-Name", Filename))
        ' The SHA1 header is computed over FileToUP cast to Byte(), so this path needs FileToUP to
        ' hold the file bytes in memory.
        mcHeader.Add(New KeyValuePair(Of String, String)("X-Bz-Content-Sha1", GetSHA1(CType(FileToUP, Byte()))))
        Dim TheStream As ProgressableStreamContent = Nothing
        Dim TheProgress As HttpProgressMessageHandler = Nothing


        ' The wrapper builds the request content from the "file" entry, and TheUpType is passed to
        ' it unchanged.
        TheStream = Await HttpClientWrapper.HttpClient_UploadFileAsync(Of ProgressableStreamContent)(UploadUrl.uploadUrl, keyValues, ReportCls, TheUpType, )
        ' Content-Length is copied from the built content, so the header matches the body that is
        ' actually sent.
        mcHeader.Add(New KeyValuePair(Of String, String)("Content-Length", TheStream.Headers.ContentLength))

        ' Each progress event becomes a string-valued ReportStatus, and an unknown TotalBytes is
        ' reported as "0".
        AddHandler TheStream.ProgressChanged, Sub(sender, e)
                                                  Dim TheStatus As ReportStatus = New ReportStatus With {
                                                    .ProgressPercentage = CStr(e.ProgressPercentage),
                                                    .BytesTransferred = CStr(e.BytesTransferred),
                                                    .TotalBytes = CStr(If(e.TotalBytes, 0)),
                                                    .TextStatus = "Uploading..."
                                                   }
                                                  ' The handler is attached even when no reporter was
                                                  ' given, so this check keeps it from calling a
                                                  ' Nothing IProgress.
                                                  If ReportCls IsNot Nothing Then
                                                      ReportCls.Report(TheStatus)
                                                  End If
                                              End Sub

        'cancel is used only for the first pass
        If Not token = Nothing Then token.ThrowIfCancellationRequested()

        'Only Http works OK
        Dim response = Await HttpClientWrapper.HttpClient_POSTRequest(UploadUrl.uploadUrl, TheStream, Nothing, mcHeader)

        Dim TheContentResponse As Net.Http.HttpContent = response.Content
        ' The body is read before the status check so that a failure message can include the
        ' server's reply.
        Dim TheResponseString As String = Await TheContentResponse.ReadAsStringAsync()
        ' A non-success status throws with the numeric code followed by the body, for example "401
        ' " and then the JSON error text.
        If Not response.IsSuccessStatusCode Then Throw New HttpRequestException(CStr(CInt(response.StatusCode)) & " " & TheResponseString)
        ' This line is reached only on success, and the reply maps onto the upload result fields.
        TheResult = Newtonsoft.Json.JsonConvert.DeserializeObject(Of json.JSON_UploadResult)(TheResponseString)

        Return TheResult
    End Function



End Class
