Imports System.IO
Imports System.Net
Imports Newtonsoft.Json
Imports System.Threading
Imports System.Net.Http
Imports System.Net.Http.Handlers

#Region "Mirrored"

''' <summary>
''' Uploads to Mirrored and asks it to copy the file to the chosen hosts. It can also start a
''' copy from a remote URL.
''' </summary>
Public Class MirroredCls
#If False Then ' helper-library copy (needs HttpHelper, ProgressBarCls, DoWork...): left out of the build
    ''' <summary>
    ''' Gets Upload url from mirrored, to be able to upload Files to mirrored servers
    ''' </summary>
    Private Shared Async Function MirroredGetUploadUrl(AccessToken As String) As Task(Of json.JSON_MirroredGetUploadUrl)
        ' Each call returns a fresh upload_id and upload URLs, so one call is made per upload.
        Using httpClient = HttpClientRequest(GenerateNewhttpHandler)
            Dim jsonData As String = Await httpClient.GetStringAsync(String.Format("https://mirrored.to/api/v1/system/get_upload_url?access_token={0}", AccessToken))

            Return JsonConvert.DeserializeObject(Of json.JSON_MirroredGetUploadUrl)(jsonData)
        End Using

    End Function

    ''' <summary>
    ''' For uploading a File / FileStream
    ''' </summary>
    ''' <param name="FileToUP">FILE PATH OR FILESTREAM</param>
    ''' <param name="TheUpType">FILE or STREAM</param>
    ''' <param name="Filename">Remote FileName</param>
    ''' <param name="AccessToken">the Access Token of Mirrored</param>
    ''' <param name="UploadToServer">List of All Servers That You want to uplad to Within those servers</param>
    ''' <param name="ReportCls">IProgress for Uploading Progress</param>
    Public Shared Async Function MirroredUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, AccessToken As String, UploadToServer As List(Of MirroredUploadServersEnum), Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional ByVal token As CancellationToken = Nothing) As Task(Of json.JSON_UploadResult)

        Dim UpResult As json.JSON_UploadResult
        Dim File_Data As FileStreamModel = FileStreamModel.StreamFromFileOrStream(TheUpType, FileToUP, Filename)

        Using httpHandler = New WebRequestHandler() With {
            .AllowAutoRedirect = False,
            .CookieContainer = New CookieContainer(),
            .PreAuthenticate = False,
            .UseCookies = True}

            If (TheUpType = Enums.SentFileType.File AndAlso File.Exists(FileToUP)) OrElse
                (TheUpType = Enums.SentFileType.Stream AndAlso FileToUP IsNot Nothing) Then

                Dim ProgressHandler = New ProgressMessageHandler(httpHandler)

                If ReportCls IsNot Nothing Then
                    AddHandler ProgressHandler.HttpSendProgress, Function(sender, e)
                                                                     ReportCls.Report(New ReportStatus With {
                                                                         .ProgressPercentage = e.ProgressPercentage,
                                                                         .BytesTransferred = e.BytesTransferred,
                                                                         .TotalBytes = If(e.TotalBytes, 0),
                                                                         .TextStatus = "Uploading..."})
                                                                 End Function
                End If

                Dim UploadUrl As json.JSON_MirroredGetUploadUrl = Await MirroredGetUploadUrl(AccessToken)
                ' The local file goes to file_upload_url. The trimmed response text is reused
                ' below when fewer than 5 hosts are chosen.
                Dim UpRes As String = Await KoofrPostMultiPartFormData(File_Data, UploadUrl.Results.file_upload_url, TheUpType, ProgressHandler)

                Dim jsonData As String

                ' "< 1, < 5" matches every count below 5, including 0. A Nothing list throws
                ' here.
                Select Case UploadToServer.Count
                    Case < 1, < 5
                        jsonData = Await MultiPartMirrored(UpRes.Trim, UploadToServer, AccessToken)
                    Case >= 5

                        ' Five or more hosts are completed by upload_id, and the Boolean
                        ' result is not used.
                        Await POST_MirroredCompleteUpload(UploadUrl.Results.upload_id, UploadToServer, AccessToken)
                        Dim wait As Integer = 0

                        ' Five 10-second delays, 50 seconds in all. Afterwards a status text
                        ' is returned instead of a link.
                        Do Until wait = 5
                            Await Task.Delay(TimeSpan.FromSeconds(10))
                            Console.WriteLine("waiting for copy to servers is at {0} second ", 2 * wait)
                            wait += 1
                        Loop

                        jsonData = "Your File is still uploading to mirrored servers, Please check your mirrored.to account "

                End Select


                ' Removes every double quote, so a JSON string response such as "abc" becomes
                ' the bare text abc.
                UpResult = New json.JSON_UploadResult With {
                    .Link = jsonData.Replace("""", "")
                }

            Else
                UpResult = New json.JSON_UploadResult With {
                    .Link = "Found No File For Uploading"
                }
            End If
        End Using

        Return UpResult

    End Function

    ''' <summary>
    ''' For uploading files to mirrored servers , as url (copying to servers from a given ,, valid url )
    ''' </summary>
    ''' <param name="FileUrl">Url of the file that you want to copy to mirrored servers</param>
    ''' <param name="UploadToServer">List of All Servers That You want to uplad to Within those servers</param>
    ''' <param name="AccessToken">the Access Token of Mirrored</param>
    Public Shared Async Function MirroredRemoteUpload(FileUrl As String, UploadToServer As List(Of MirroredUploadServersEnum), AccessToken As String) As Task(Of Boolean)

        Dim UploadUrl As json.JSON_MirroredGetUploadUrl = Await MirroredGetUploadUrl(AccessToken)

        ' Serializes as a two-item JSON array: "servers" followed by the list from
        ' getEnumList.
        Dim jsonData As New List(Of Object) From {"servers", getEnumList(UploadToServer)}

        Dim JD As String = JsonConvert.SerializeObject(jsonData)


        Using httpClient = HttpClientRequest(GenerateNewhttpHandler, UploadUrl.Results.remote_upload_url & "&url=" & Uri.EscapeDataString(FileUrl) & "&servers=" & Uri.EscapeDataString(JD))

            ' The base URL passed when building the client has no access_token. The token is
            ' added only on this GET.
            Dim jsonrES As String = Await httpClient.GetStringAsync(UploadUrl.Results.remote_upload_url & "&url=" & Uri.EscapeDataString(FileUrl.Trim) & "&servers=" & Uri.EscapeDataString(JD) & "&access_token=" & AccessToken)

            Dim Deserialize_Result As json.JSON_MirroredGetUploadUrl = JsonConvert.DeserializeObject(Of json.JSON_MirroredGetUploadUrl)(jsonrES)

            ' Both branches return the service's status flag. A null deserialized result
            ' throws on the Else branch.
            If Deserialize_Result IsNot Nothing AndAlso Deserialize_Result.Success Then
                Return Deserialize_Result.Success
            Else
                Return Deserialize_Result.Success
            End If

        End Using

    End Function

    ''' <summary>
    ''' Some Sort of Complete Step for uploading from local Storage to mirrored servers to copy to server servers 
    ''' </summary>
    ''' <param name="UploadID">id of file that we got from getting upload url</param>
    ''' <param name="UploadToServer">List of All Servers That You want to uplad to Within those servers</param>
    ''' <param name="AccessToken">the Access Token of Mirrored</param>
    Private Shared Async Function POST_MirroredCompleteUpload(UploadID As String, UploadToServer As List(Of MirroredUploadServersEnum), AccessToken As String) As Task(Of Boolean)

        Dim jsonData As New List(Of Object) From {"servers", getEnumList(UploadToServer)}

        Dim JD As String = JsonConvert.SerializeObject(jsonData)


        Using httpClient = HttpClientRequest(GenerateNewhttpHandler, "https://mirrored.to/api/v1/file/complete_upload?upload_id=" & UploadID & "&servers=" & JD)

            Dim jsonrES As String = Await httpClient.GetStringAsync("https://mirrored.to/api/v1/file/complete_upload?upload_id=" & UploadID & "&servers=" & JD & "&access_token=" & AccessToken)

            Dim Deserialize_Result As json.JSON_MirroredGetUploadUrl = JsonConvert.DeserializeObject(Of json.JSON_MirroredGetUploadUrl)(jsonrES)

            If Deserialize_Result IsNot Nothing AndAlso Deserialize_Result.Success Then
                Return Deserialize_Result.Success
            Else
                Return Deserialize_Result.Success
            End If

        End Using

    End Function


#End If
    ''' <summary>
    ''' The hosts a caller can choose as copy targets.
    ''' </summary>
    Public Enum MirroredUploadServersEnum
        solidfiles
        bayfiles
        anonfile
        ddlto
        dlfreefr
        turbobit
        openload
        tusfiles
        userscloud
        onefichier
        uppit
        senditcloud
        zippyshare
        megaupnet
        dbree
        uploadac
        douploads
        nofileio
        datafilehost
        clicknupload
        uptobox
        dailyuploads
        wetransfer
        fourshared
        uploadednet
        depositfiles
        mediafire
        filefactory
        cloudup
        pcloud
        shareonlinebiz
        gett
        meganz
        googledrive
        yandexdisk
        rapidgator
        chomikujpl
        mp4upload
        vidloxme
        rapidvideo
        streamango
        vidozanet
        clipwatching
    End Enum

End Class

#End Region
