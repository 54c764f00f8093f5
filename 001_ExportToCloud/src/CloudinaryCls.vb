Imports System.Net.Http
Imports System.Net.Http.Formatting
Imports System.Net.Http.Headers
Imports System.Net.Http.Handlers
Imports System.Threading
Imports System.Security.Cryptography
Imports System.Text
Imports System.IO

''' <summary>
''' Uploads to Cloudinary's auto endpoint, which detects the resource type from the content.
''' Requests carry a SHA-1 signature built from sorted parameters followed by the API secret.
''' </summary>
Public Class CloudinaryCls


    ''' <summary>
    ''' Cloudinary upload. Params as listed in API documentation.
    ''' Can be done via POST(usually upload and authenticate).
    ''' </summary>
    ''' <param name="FileToUP">Binary Data of the file, Url or FileStream</param>
    ''' <param name="TheUpType">If we send InputIBox as type, we are sending the MediaURL,
    ''' if we send InMemory as type, we are sending the bytes of the file and if we send FileStream we are sending the name of the file on the HDD</param>
    ''' <param name="Filename">The filname</param>
    ''' <param name="CloudName">The Cloud Name</param>
    ''' <param name="APIKey">The API Key</param>
    ''' <param name="APISecret">The API Seceret</param>
    ''' <param name="ReportCls">Report Class in case of Progress</param>
    ''' <param name="token">Cance Taken in case we want to cancel if invoked within a UI</param>
    Public Shared Async Function CloudinaryUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, CloudName As String, APIKey As String, APISecret As String,
                                                  Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As CancellationToken = Nothing) As Task(Of json.JSON_UploadResult)


        Dim Temp As Cloudinary_Properties = New Cloudinary_Properties(CloudName, APIKey)
        Temp.ApiSecret = APISecret
        Temp.Folder = "" 'Optional Folder if we want to create one
        ' "auto" in the path lets the service decide between image, video and raw.
        Dim URLString = "https://api.cloudinary.com/v1_1/" & CloudName & "/auto/upload"
        Dim URL = New Uri(URLString)

        Dim TheStream As ProgressableStreamContent = Nothing
        Dim TheStreamOfFile As Stream = Nothing
        Dim keyValues As New Dictionary(Of String, Object)
        keyValues.Add("api_key", APIKey)

        ' SignatrParameter skips api_key. With only this entry, the hashed text is the API secret
        ' alone.
        Dim storeParameters As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
        storeParameters.Add("api_key", APIKey)
        Dim Seceret As String = GenerateSignature(storeParameters, APISecret) 'Get seceret

        keyValues.Add("signature", Seceret) 'Add to the header
        Try
        If TheUpType = Enums.SentFileType.InputBox Then
            'Means that we did not input bytes but a url, so cloudinary will upload for us
            keyValues.Add("file", FileToUP)
            TheStream = Await HttpClientWrapper.HttpClient_UploadFileAsync(Of ProgressableStreamContent)(URL, keyValues, ReportCls, Enums.SentFileType.InputBox, )
        Else
            ' For local data the content goes in through the stream or byte argument, and "file"
            ' only names it.
            keyValues.Add("file", Filename) 'Must have so cloudinary knows the original name. Ohterwise gives a dummy one e.g noName
            If TheUpType = Enums.SentFileType.FileStream Then
                ' FileMode.Open throws if the path does not exist. The stream stays open until the
                ' response has been read below.
                TheStreamOfFile = New FileStream(CStr(FileToUP), System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read)
                TheStream = Await HttpClientWrapper.HttpClient_UploadFileAsync(Of ProgressableStreamContent)(URL, keyValues, ReportCls, Enums.SentFileType.FileStream, theFileStream:=TheStreamOfFile)
            Else
                TheStream = Await HttpClientWrapper.HttpClient_UploadFileAsync(Of ProgressableStreamContent)(URL, keyValues, ReportCls, Enums.SentFileType.InMemory, objectToUP:=CType(FileToUP, Byte()))
            End If
        End If

        ' Progress is forwarded only when a reporter was given, with an unknown total reported as
        ' "0".
        AddHandler TheStream.ProgressChanged, Sub(sender, e)
                                                  Dim TheStatus As ReportStatus = New ReportStatus With {
                                                    .ProgressPercentage = CStr(e.ProgressPercentage),
                                                    .BytesTransferred = CStr(e.BytesTransferred),
                                                    .TotalBytes = CStr(If(e.TotalBytes, 0)),
                                                    .TextStatus = "Uploading..."
                                                   }
                                                  If ReportCls IsNot Nothing Then
                                                      ReportCls.Report(TheStatus)
                                                  End If
                                              End Sub

        'cancel is used only for the first pass
        If Not token = Nothing Then token.ThrowIfCancellationRequested()


        Dim TheResult As New json.JSON_UploadResult

        'Only Http works OK
        Dim http As New HttpClient()
        ' The token is passed on here too, so cancelling during the post aborts the transfer.
        Dim response = Await http.PostAsync(URL, TheStream, token)
        Dim TheContentResponse As HttpContent = response.Content
        Dim TheResponseString As String = Await TheContentResponse.ReadAsStringAsync()
        ' Closed only after the reply is read, since the request content reads from this stream
        ' during the post.
        If Not TheStreamOfFile Is Nothing Then TheStreamOfFile.Close()
        TheStream.Close()
        ' An error reply has no secure_url, so LinkUrl stays Nothing. An empty body gives McData
        ' Nothing, which the ?. operator handles.
        Dim McData = Newtonsoft.Json.JsonConvert.DeserializeObject(Of json.JSON_Cloudinary)(TheResponseString)
        TheResult.LinkUrl = McData?.secure_url

        Return TheResult
        Finally
            If Not TheStreamOfFile Is Nothing Then TheStreamOfFile.Close()
        End Try
    End Function


    ''' <summary>
    ''' Generate signature for tag parameters
    ''' </summary>
    ''' <param name="parameters">Input parameters of upload: asset_folder, callback, eager, default_upload_preset 
    '''   -> eager -> change image to the other specified when uploaded
    '''  -> extra fields: categories, context, metadata, tags</param>
    ''' <param name="APISecret">cloudinary secret</param>
    ''' <returns>Generated signature</returns>
    Public Shared Function GenerateSignature(parameters As Dictionary(Of String, Object), APISecret As String) As String

        ' An empty set returns an empty signature instead of hashing the secret alone.
        If (Not parameters.Any()) Then
            Return String.Empty
        End If

        ' Drops any earlier signature so it is not hashed into itself. This changes the caller's
        ' dictionary.
        parameters.Remove("signature")
        Dim sorted = sortedDictionary(parameters)

        Dim signatureString = SignatrParameter(sorted, APISecret)
        Return signatureString
    End Function


    ''' <summary>
    ''' Sort dictaionry, a must for signing
    ''' </summary>
    ''' <param name="whichDictionary">Input Dictionary</param>
    ''' <returns>Sorted Dictionary</returns>
    Public Shared Function sortedDictionary(whichDictionary As Dictionary(Of String, Object)) As Dictionary(Of String, Object)
        ' The signed string must list keys in ascending order, for example eager before timestamp.
        Return ( From x In whichDictionary Order By x.Key Select x ).ToDictionary(Function(x) x.Key, Function(y) y.Value)
    End Function

    ''' <summary>
    '''  Computing signature function
    ''' Does the actual generation of signature
    ''' 
    ''' </summary>
    ''' <param name="parameters">Input as </param>
    ''' <param name="APISecret">Secret from cloudinary upload</param>
    Public Shared Function SignatrParameter(parameters As IDictionary(Of String, Object), APISecret As String) As String
        ' These keys are never part of the signed string, even when present.
        Dim toSkip As New List(Of String)() From {
         "file",
         "cloud_name",
         "resource_type",
         "api_key"
     }

        ' Builds key=value pairs joined by "&". Nothing values are dropped and string lists are
        ' joined with commas. For example, {eager: [a, b], timestamp: 5} gives
        ' "eager=a,b&timestamp=5", and the secret is then appended with no separator.
        Dim toSign As New StringBuilder(String.Join("&", ( From pair In parameters Where pair.Value IsNot Nothing AndAlso Not toSkip.Any(Function(s) pair.Key.Equals(s)) ).Select(Function(pair) String.Format("{0}={1}", pair.Key, If(TypeOf pair.Value Is IEnumerable(Of String), String.Join(",", CType(pair.Value, IEnumerable(Of String)).ToArray()), pair.Value.ToString()))).ToArray()))
        toSign.Append(APISecret)

        Dim hashBytes = CloudinaryCls.ComputeHash(toSign.ToString())

        Dim signature As New StringBuilder()
        ' Lowercase hex, two digits per byte, so a 20-byte SHA-1 gives 40 characters.
        hashBytes.ToList().ForEach(Sub(b As Byte) signature.Append(b.ToString("x2")))
        Return signature.ToString()
    End Function

    ''' <summary>
    ''' Hashed as UTF-8, so non-ASCII values contribute multi-byte input.
    ''' </summary>
    Friend Shared Function ComputeHash(s As String) As Byte()
        Using hash = SHA1.Create()
            Return hash.ComputeHash(Encoding.UTF8.GetBytes(s))
        End Using
    End Function
End Class
