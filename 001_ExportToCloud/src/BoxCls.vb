' Sends a file to the Box content upload endpoint. It builds progress-reporting content from the
' file through HttpClientWrapper, forwards progress to the optional reporter, and checks the
' cancellation token once. It then posts with a new HttpClient, reads the reply as a string, and
' returns the JSON_UploadResult created at the start.
Imports System.Threading
Imports System.Net.Http
Imports System.Net.Http.Formatting
Imports System.Net.Http.Headers
Imports System.Net.Http.Handlers
Imports System.Runtime.CompilerServices
Imports System.Threading.Tasks
Imports System.Security.Cryptography

Public Class BoxCls


    Public Shared Async Function BoxUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, UserName As String, PassWord As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As CancellationToken = Nothing) As Task(Of json.JSON_UploadResult)

        Dim UploadUrl As String = "https://upload.box.com/api/2.0/files/content"


        Dim TheResult As New json.JSON_UploadResult

        Dim keyValues As New Dictionary(Of String, Object)
        keyValues.Add("file", FileToUP)

        Dim TheStream As ProgressableStreamContent = Nothing
        Dim TheProgress As HttpProgressMessageHandler = Nothing


        ' The file travels under the "file" key, and TheUpType is handed to the wrapper unchanged.
        TheStream = Await HttpClientWrapper.HttpClient_UploadFileAsync(Of ProgressableStreamContent)(UploadUrl, keyValues, ReportCls, TheUpType, )

        ' Progress events are turned into string-valued ReportStatus objects, and an unknown total
        ' becomes "0".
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

        'Only Http works OK
        Dim http As New HttpClient()
        ' The token is also passed to PostAsync, so a cancellation during the send ends the
        ' request with an exception.
        Dim response = Await http.PostAsync(UploadUrl, TheStream, token)
        Dim TheContentResponse As Net.Http.HttpContent = response.Content
        Dim TheResponseString As String = Await TheContentResponse.ReadAsStringAsync()


        Return TheResult
    End Function


End Class
