' Sends a file or a string to ServerURL and wraps the string from GenerateAllSync in a
' JSON_UploadResult. AllSyncUpload first sets up an optional progress reporter, then awaits the
' right post helper, and only after that builds the result. A failed or cancelled post therefore
' ends the call with an exception before any result exists.
Imports System.Threading
Imports System.Net.Http
Imports System.Net.Http.Handlers

Public Class AllSyncCls

#Region "General Upload"
    Public Shared Async Function AllSyncUpload(FileToUP As Object, TheUpType As Enums.SentFileType, Filename As String, UserName As String, PassWord As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing, Optional token As CancellationToken = Nothing) As Task(Of ExportToCloud.json.JSON_UploadResult)

#If DEBUG Then
        Dim FileForUP As String = Filename
#End If
        'Update File Status
        If Not ReportCls Is Nothing Then
            ' Progress(Of T) captures the synchronization context at construction, so the handler
            ' below runs on the caller's context, such as a UI thread, when one exists. When
            ' ReportCls is Nothing, xProgress is left holding whatever it held before.
            Dim prog As New Progress(Of HttpProgressEventArgs)
            AddHandler prog.ProgressChanged, Sub(sender, e)
                                                 Dim ReportToUI As New ReportStatus
                                                 ReportToUI.ProgressPercentage = e.ProgressPercentage
                                                 ReportToUI.BytesTransferred = e.BytesTransferred
                                                 ' TotalBytes is Nothing when the content length is
                                                 ' unknown, and 0 is reported then. A receiver
                                                 ' computing a ratio must allow for that 0.
                                                 ReportToUI.TotalBytes = If(e.TotalBytes.HasValue, e.TotalBytes, 0)
                                                 ReportToUI.TextStatus = "Uploading..."
                                                 ReportCls.Report(ReportToUI)
                                             End Sub
            xProgress = prog
        End If

        ' Any SentFileType other than TheFile goes through the string helper.
        If TheUpType = Enums.SentFileType.TheFile Then
#If DEBUG Then
            FileForUP = Filename
            Await MakeHTTPPostRequestFile(ServerURL, FileForUP, Nothing, xProgress, token)
#Else
            Await MakeHTTPPostRequestFile(ServerURL, Filename, Nothing, xProgress, token)
#End If
        Else
            Await MakeHTTPPostRequestString(ServerURL, Filename, Nothing, xProgress, token)
        End If

#If DEBUG Then
        Dim ResultReport As New ExportToCloud.json.JSON_UploadResult
        ResultReport.Exeption_Message = GenerateAllSync(UserName, PassWord, FileForUP)
        Return ResultReport
#Else
        Dim ResultReport As New ExportToCloud.json.JSON_UploadResult
        ResultReport.Exeption_Message = GenerateAllSync(UserName, PassWord, Filename)
        Return ResultReport
#End If
    End Function
#End Region

End Class
