Imports System.Net.Http
Imports System.Threading
Imports Newtonsoft.Json

' The upload functions that ExportClient.ExportTo calls (IClient.vb).

Partial Public Class VidCloudCls
    ''' <summary>A link goes by remote upload, a file to the address from GetUploadUrl; login and key may be empty.</summary>
    Public Shared Async Function VidCloudUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, Optional login As String = Nothing, Optional key As String = Nothing, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As CancellationToken = Nothing) As Task(Of json.JSON_UploadResult)
        If ZallelixSDK.IsLink(TheUpType) Then
            Await RemoteUpload(login, key, CStr(FileToUP))
            Return ZallelixSDK.Done(Nothing)
        End If
        Dim js = Await ZallelixSDK.PostFile(Await GetUploadUrl(login, key), ZallelixSDK.ReadBytes(FileToUP, TheUpType), Filename, "file", ReportCls, token)
        Dim r = JsonConvert.DeserializeObject(Of json.JSON_VidClouduPLOAD)(js, JSONhandler)
        If r.status <> 200 Then Throw CreateException(r._ErrorMessage, r.status)
        Return ZallelixSDK.Done(r.result.link, js)
    End Function
End Class

Partial Public Class ZaclysCls
    ''' <summary>No request code for this service exists: not available.</summary>
    Public Shared Function ZaclysUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, Username As String, Password As String) As Task(Of json.JSON_UploadResult)
        Throw ExceptionCls.NotAvailableEX
    End Function
End Class

Partial Public Class WoelkliCls
    ''' <summary>No request code for this service exists: not available.</summary>
    Public Shared Function WoelkliUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, Username As String, Password As String) As Task(Of json.JSON_UploadResult)
        Throw ExceptionCls.NotAvailableEX
    End Function
End Class

Partial Public Class YandexCls
    ''' <summary>A link is fetched by the disk itself; a file is put to the upload address. Token is the OAuth token.</summary>
    Public Shared Async Function YandexUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, Token As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional cancel As CancellationToken = Nothing) As Task(Of json.JSON_UploadResult)
        If ZallelixSDK.IsLink(TheUpType) Then
            Await Post_UploadFromUrl(Filename, CStr(FileToUP), Token, False)
            Return ZallelixSDK.Done(Nothing)
        End If
        Dim href = Await GET_UploadLink(Filename, Token, False)
        Using client As New Base.HttpClient
            Using resp = Await client.PutAsync(href, New ByteArrayContent(ZallelixSDK.ReadBytes(FileToUP, TheUpType)), cancel).ConfigureAwait(False)
                If Not resp.IsSuccessStatusCode Then Throw ExceptionCls.CreateException(Await resp.Content.ReadAsStringAsync, CInt(resp.StatusCode))
            End Using
        End Using
        Return ZallelixSDK.Done(Nothing)
    End Function
End Class

Partial Public Class ZohoCls
    ''' <summary>Uploads a file with the auth token and returns its shared link.</summary>
    Public Shared Async Function ZohoUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, Token As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional cancel As CancellationToken = Nothing) As Task(Of json.JSON_UploadResult)
        If ZallelixSDK.IsLink(TheUpType) Then Throw ExceptionCls.NotAvailableEX
        Dim query As New Dictionary(Of String, String) From {{"authtoken", Token}, {"scope", "docsapi"}, {"filename", Filename}}
        Dim js = Await ZallelixSDK.PostFile("https://apidocs.zoho.com/files/v1/upload" & utilites.AsQueryString(query), ZallelixSDK.ReadBytes(FileToUP, TheUpType), Filename, "content", ReportCls, cancel)
        Dim r = JsonConvert.DeserializeObject(Of json.JSON_zohoUpload)(js, Base.JSONhandler)
        If Not r.Success Then Throw ExceptionCls.CreateException(r.ErrorMessage, "")
        Return ZallelixSDK.Done(Await GetSharedLink(Token, r.FileID), js)
    End Function
End Class
