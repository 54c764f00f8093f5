' Defines an asynchronous remote-upload client contract and one implementation built from a
' finished login session. XClient copies the session's cookies, email, password and login hash
' into its properties. Each method then forwards to a module-level function in the DorsaRa
' namespace, passing the instance so that function can read that session state. APIRemoteUpload is
' the exception: it works from an API key and an enum-derived tag instead of the instance. A
' session must therefore exist before any call.
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports Newtonsoft.Json
Imports DorsaRa.JSON
Imports System.Runtime.CompilerServices

Public Interface IClient
    Function UserInfo() As Task(Of JSON_UserInfo)
    Function SetFileShareLogins(FileShareService As UPMutilities.FileShareServiceEnum, Email As String, Password As String, Upload As Boolean, Download As Boolean, SetDefault As Boolean) As Task(Of Boolean)
    ''' <returns>the jobID</returns>
    Function RemoteUpload(UrlToUpload As String, UploadTo As UPMutilities.FileShareServiceEnum) As Task(Of JSON_RemoteUpload)
    Function RemoteUploadStatus(JobID As String) As Task(Of JSON_RemoteUploadStatus)
    Function DirectLink(XfileMirrorUrl As String) As Task(Of String)
    Function GetFileID(XfileMirrorUrl As String) As Task(Of JSON_FileID)
    Function FileMetadata(FileID As String) As Task(Of JSON_FileMetadata)
    Function CheckFile(JobID As String) As Task(Of String)
    Function APIRemoteUpload(ApiKey As String, UrlToUpload As String, FileShareTag As UPMutilities.FileShareTagEnum) As Task(Of String)
End Interface
''' <summary>
''' Use this to perform remote upload
''' </summary>
Public Class XClient
    Implements IClient

    ''' <summary>
    ''' Without an access modifier this property is Public. It refers to the same CookieContainer
    ''' object as the session, so cookies added through either one are seen by both.
    ''' </summary>
    Property cooky As Net.CookieContainer
    Public Property Email As String
    Public Property Password As String
    Public Property UserLoginHash As String

    ''' <summary>
    ''' Every value is read from LSession, so passing Nothing throws here.
    ''' </summary>
    Public Sub New(LSession As GetToken.loginSession)
        Me.cooky = LSession.LoginCookies
        Me.Email = LSession.LoginEmail
        Me.Password = LSession.LoginPassword
        Me.UserLoginHash = LSession.LoginUHash
    End Sub

    Async Function UserInfo() As Task(Of JSON_UserInfo) Implements IClient.UserInfo
        Return Await getUserInfo(Me)
    End Function

    Async Function SetFileShareLogins(FileShareService As UPMutilities.FileShareServiceEnum, Email As String, Password As String, Upload As Boolean, Download As Boolean, SetDefault As Boolean) As Task(Of Boolean) Implements IClient.SetFileShareLogins
        Return Await setFileShareAccount(Me, FileShareService, Email, Password, Upload, Download, SetDefault)
    End Function

    Async Function APIRemoteUpload(ApiKey As String, UrlToUpload As String, FileShareTag As UPMutilities.FileShareTagEnum) As Task(Of String) Implements IClient.APIRemoteUpload
        ' The Global.DorsaRa prefix is needed where the target shares this method's name,
        ' since VB names ignore case and an unqualified call would resolve to this method
        ' instead.
        Return Await Global.DorsaRa.apiRemoteUpload(ApiKey, UrlToUpload, UPMutilities.stringValueOf(FileShareTag))
    End Function
    ''' <returns>the jobID</returns>
    Async Function RemoteUpload(UrlToUpload As String, UploadTo As UPMutilities.FileShareServiceEnum) As Task(Of JSON_RemoteUpload) Implements IClient.RemoteUpload
        ' The callee takes the service before the URL, the reverse of this method's own
        ' parameters, so the order must be kept when editing.
        Return Await Global.DorsaRa.remoteUpload(Me, UploadTo, UrlToUpload)
    End Function
    ''' <returns>Return the status for a jobID</returns>
    Async Function RemoteUploadStatus(JobID As String) As Task(Of JSON_RemoteUploadStatus) Implements IClient.RemoteUploadStatus
        Return Await Global.DorsaRa.remoteUploadStatus(Me, JobID)
    End Function
    ''' <returns>Return a direct link for a XfileShareMirrorUrl</returns>
    Async Function DirectLink(XfileShareUrl As String) As Task(Of String) Implements IClient.DirectLink
        ' The parameter name differs from IClient's XfileMirrorUrl. Callers using named arguments
        ' through the interface must use the interface's name.
        Return Await getDirectLink(Me, XfileShareUrl)
    End Function

    Async Function GetFileID(XfileMirrorUrl As String) As Task(Of JSON_FileID) Implements IClient.GetFileID
        Return Await Global.DorsaRa.getFileID(Me, XfileMirrorUrl)
    End Function

    Async Function FileMetadata(FileID As String) As Task(Of JSON_FileMetadata) Implements IClient.FileMetadata
        Return Await Global.DorsaRa.fileMetadata(Me, FileID)
    End Function

    Async Function CheckFile(JobID As String) As Task(Of String) Implements IClient.CheckFile
        ' The JobID goes through unchanged, together with the session-carrying instance, as in
        ' RemoteUploadStatus.
        Return Await Global.DorsaRa.checkFile(Me, JobID)
    End Function
End Class
