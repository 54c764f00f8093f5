' Posts a file to TeraCloud's hotlink_method.cgi as a multipart form with login, key and
' file_public fields, and maps the reply to a JSON_UploadResult. The path comes from DoWork, and
' the bytes are wrapped so upload progress reaches the optional IProgress. Any exception is logged
' and answered with Nothing, and a temporary file named by DoWork is deleted in Finally.
Imports System.IO
Imports System.Net.Http
Imports System.Net.Http.Formatting
Imports System.Security.Cryptography
Imports System.Threading
Public Class TeraCloudCls

    Public Shared Async Function TeraCloudUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, UserName As String, PassWord As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As CancellationToken = Nothing) As Task(Of ExportToCloud.json.JSON_UploadResult)
        Dim TheTempFile As String = Nothing
        Try


            Dim FileAsString As String = DoWork(FileToUP, TheUpType, TheTempFile)
            ' ReadAllBytes loads the entire file at once. A missing path throws here and goes
            ' straight to the Catch.
            Dim Bytes As Byte() = File.ReadAllBytes(FileAsString)
            Dim BytesContent As New ByteArrayContent(Bytes)
            Dim request As New MultipartFormDataContent()
            Dim ParamList As New List(Of KeyValuePair(Of String, String))()
            ParamList.Add(New KeyValuePair(Of String, String)("login", UserName))
            ParamList.Add(New KeyValuePair(Of String, String)("key", PassWord))
            ParamList.Add(New KeyValuePair(Of String, String)("file_public", "1"))
            For Each item In ParamList
                request.Add(New StringContent(item.Value), item.Key)
            Next
            Dim Stream As New ProgressableStreamContent(BytesContent, 4090, Sub(sender, e)
                                                                                ReportCls?.Report(New ReportStatus With {.ProgressPercentage = e.ProgressPercentage, .BytesTransferred = e.BytesTransferred, .TotalBytes = If(e.TotalBytes Is Nothing, 0, e.TotalBytes), .TextStatus = "Uploading..."})
                                                                            End Sub
            )
            ' The file part follows the three text parts and is named file_1, with Filename as the
            ' name the server receives.
            request.Add(Stream, "file_1", Filename)

            Dim HttpHelperCls As New ExportToCloud.HttpHelper
            Dim strstatus = Await HttpHelperCls.Http.PostAsync(ProgressBarCls.TeraCloudApi & "/hotlink_method.cgi", request, token)


            ' The response is parsed without checking its status code. A body that no formatter
            ' accepts makes ReadAsAsync throw.
            Dim TheResult = Await strstatus.Content.ReadAsAsync(Of json.JSON_UploadResult)()

            Return TheResult
        Catch ex As Exception
            ' Logging replaces rethrowing, so the Task completes with Nothing even for
            ' cancellation.
            MyError.AddError(ex.ToString)
            Return Nothing
        Finally

            If TheTempFile IsNot Nothing Then
                If File.Exists(TheTempFile) = True Then
                    File.Delete(TheTempFile)
                End If
            End If

        End Try
    End Function
End Class
