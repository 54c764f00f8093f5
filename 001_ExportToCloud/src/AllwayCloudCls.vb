' Uploads to the Allway storage service in a fixed sequence of HTTP calls. First it logs in
' (Get_Token) to obtain user and session IDs. Then it asks for an upload request, sends an
' authorised GET to the returned KEY, posts the data and reports completion with the operation ID.
' The upload request is kept on a throwaway instance, because GET_PrepareUpload reads it from
' there. Every call awaits the previous one, and none catches exceptions, so the first failing
' step stops the rest.
Imports System.Net.Http
Imports System.Net.Http.Handlers
Imports System.Net
Imports System.Net.Http.Headers
Imports System.IO
Imports System.Threading

Public Class AllwayCloudCls

    ''' <summary>
    ''' Set by AllwayCloudUpload before GET_PrepareUpload runs. That method dereferences it, so
    ''' calling it while the field is Nothing throws.
    ''' </summary>
    Private UploadRequestResult As json.JSON_AllwayGetUploadRequest

#Region "Check and Get Token Allway"

    ''' <summary>
    ''' Sends the escaped credentials as query parameters in a GET and deserializes the reply into
    ''' JSON_AllwayLoginUser. Each HttpClient here is disposed by its Using block once the response
    ''' string has been read.
    ''' </summary>
    Public Shared Async Function Get_Token(user As String, pass As String) As Task(Of json.JSON_AllwayLoginUser)
        Dim client As New System.Net.Http.HttpClient
        Dim ResultStr As String
        Dim myurl As String = ServerURL & "ANDROID_LibPhp_login.php?accessType=COMMON&username=" & Uri.EscapeDataString(user) & "&password=" & Uri.EscapeDataString(pass)
        Dim header As System.Object = (New Dictionary(Of String, String)() From {{"agent", AllwayAPP}, {"Accept", "application/json"}})
        Using client
            ResultStr = Await makeReportWebRequest_GET(myurl, header, client)
        End Using
        Dim deserializedProduct = Newtonsoft.Json.JsonConvert.DeserializeObject(Of ExportToCloud.json.JSON_AllwayLoginUser)(ResultStr)

        ' A reply without SESSION_ID (SID) means no login, so Nothing is returned.
        If deserializedProduct.SID Is Nothing Then
            Return Nothing
        Else

            Dim POSTloginResult As String = ResultStr

            ' The raw text must also contain the "USER_ID": key. For example, a reply carrying
            ' SESSION_ID but no USER_ID key still returns Nothing. The object returned is the
            ' first deserialization, not the substring one.
            If POSTloginResult.IndexOf("""USER_ID"":") > -1 Then
                Dim LoginResultString = POSTloginResult.Substring(Math.Max(0, POSTloginResult.IndexOf("{" & Chr(34) & "USER_ID" & Chr(34) & ":")))
                Dim deserializedUser = Newtonsoft.Json.JsonConvert.DeserializeObject(Of ExportToCloud.json.JSON_AllwayLoginUser)(LoginResultString)
            Else
                Return Nothing
            End If
            Return deserializedProduct
        End If
    End Function

#End Region

#Region "UploadFile Allway"

    'Get Upload Request
    Private Shared Async Function GET_GetUploadRequest(FileName As String, UID As String, SID As String) As Task(Of json.JSON_AllwayGetUploadRequest)
        Dim client As New System.Net.Http.HttpClient
        Dim ResultStr As String
        ' The file name, user ID and session ID are each URL-escaped. The reply supplies KEY,
        ' OPERATION_ID and the policy fields that later steps use.
        Dim myurl As String = ServerURL & "ANDROID_LibPhp_storageUploadGenerator.php?accessType=COMMON&fileName=" & Uri.EscapeDataString(FileName) & "&userId=" & Uri.EscapeDataString(UID) & "&sessionId=" & Uri.EscapeDataString(SID)
        Dim header As System.Object = (New Dictionary(Of String, String)() From {{"agent", AllwayAPP}, {"Accept", "application/json"}})
        Using client
            ResultStr = Await makeReportWebRequest_GET(myurl, header, client)
        End Using
        Dim deserializedProduct = Newtonsoft.Json.JsonConvert.DeserializeObject(Of ExportToCloud.json.JSON_AllwayGetUploadRequest)(ResultStr)
        Return deserializedProduct
    End Function

    'Get Prepare Upload
    Private Async Function GET_PrepareUpload() As Task
        Dim client As New System.Net.Http.HttpClient
        Dim ResultStr As String
        ' The KEY from the upload request is used directly as the target URL, not appended to
        ' ServerURL.
        Dim myurl As String = UploadRequestResult.KEY
        ' For example, POLICY "p" and BASE64_POLICY "b" give the header value "AWS p:b". The
        ' response text is read but not examined.
        Dim header As System.Object = (New Dictionary(Of String, String)() From {{"agent", AllwayAPP}, {"Accept", "application/json"}, {"Authorization", "AWS " & UploadRequestResult.POLICY & ":" & UploadRequestResult.BASE64_POLICY & ""}})
        Using client
            ResultStr = Await makeReportWebRequest_GET(myurl, header, client)
        End Using
    End Function

    'Get Post Complete
    Private Async Function GET_PostCompleteUpload(operationID As String, UID As String, SID As String) As Task
        Dim client As New System.Net.Http.HttpClient
        Dim ResultStr As String
        ' Tells the server the operation named by OPERATION_ID is done, for the same user and
        ' session that requested it.
        Dim myurl As String = ServerURL & "ANDROID_LibPhp_storagePostUploadComplete.php?accessType=COMMON&operationId=" & Uri.EscapeDataString(operationID) & "&userId=" & Uri.EscapeDataString(UID) & "&sessionId=" & Uri.EscapeDataString(SID)
        Dim header As System.Object = (New Dictionary(Of String, String)() From {{"agent", AllwayAPP}, {"Accept", "application/json"}})
        Using client
            ResultStr = Await makeReportWebRequest_GET(myurl, header, client)
        End Using
    End Function

    'Main Cloud Function Upload File
    Public Shared Async Function AllwayCloudUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, AccessToken As String, SID As String, UID As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As CancellationToken = Nothing) As Task(Of ExportToCloud.json.JSON_UploadResult)
#If DEBUG Then
        Dim FileForUP As String = Filename
#End If
        Dim Cloudcls As New AllwayCloudCls
        Dim Resultcls As New json.JSON_AllwayGetUploadRequest


        'Update File Status
        If Not ReportCls Is Nothing Then
            Dim prog As New Progress(Of HttpProgressEventArgs)
            AddHandler prog.ProgressChanged, Sub(sender, e)
                                                 Dim ReportToUI As New ReportStatus
                                                 ReportToUI.ProgressPercentage = e.ProgressPercentage
                                                 ReportToUI.BytesTransferred = e.BytesTransferred
                                                 ReportToUI.TotalBytes = If(e.TotalBytes.HasValue, e.TotalBytes, 0)
                                                 ReportToUI.TextStatus = "Uploading..."
                                                 ReportCls.Report(ReportToUI)
                                             End Sub
            xProgress = prog
        End If

        ' Order matters: the request result must be stored on Cloudcls before GET_PrepareUpload,
        ' which reads it from the instance field. The cancellation token reaches only the post
        ' helpers, not these GET calls.
        Resultcls = Await Cloudcls.GET_GetUploadRequest(Filename, UID, SID)
        Cloudcls.UploadRequestResult = Resultcls
        Await Cloudcls.GET_PrepareUpload()
        If TheUpType = Enums.SentFileType.TheFile Then
#If DEBUG Then
            FileForUP = Filename
            ' The post still targets ServerURL and receives KEY as a separate argument.
            Await MakeHTTPPostRequestFile(ServerURL, FileForUP, Resultcls.KEY, xProgress, token)
#Else
            Await MakeHTTPPostRequestFile(ServerURL, Filename, Resultcls.KEY, xProgress, token)
#End If
        Else
            Await MakeHTTPPostRequestString(ServerURL, Filename, Resultcls.KEY, xProgress, token)
        End If
        ' Runs only after the post has completed without throwing.
        Await Cloudcls.GET_PostCompleteUpload(Resultcls.OPERATION_ID, UID, SID)

#If DEBUG Then
        Dim ResultReport As New ExportToCloud.json.JSON_UploadResult
        ' The returned message comes from GenerateAllwayLink built from the same user, session and
        ' file name.
        ResultReport.Exeption_Message = GenerateAllwayLink(UID, SID, FileForUP)
        Return ResultReport
#Else
        Dim ResultReport As New ExportToCloud.json.JSON_UploadResult
        ResultReport.Exeption_Message = GenerateAllwayLink(UID, SID, Filename)
        Return ResultReport
#End If
    End Function

#End Region
End Class
