' Stand-in for CloudsLoginAPI (the maker's saved-logins library): the signed-in cloud sessions and
' the mirrored.to upload list that MediaFireExplorer's MainForm reads.
Imports System.Net.Http
Imports Newtonsoft.Json.Linq

Public Module Sessions
    ''' <summary>The signed-in cloud sessions; Nothing until a sign-in sets it.</summary>
    Public Property _Instance As CloudSessions
End Module

''' <summary>Tokens of the clouds signed in to; a Save sends a link to that cloud, which fetches it.</summary>
Public Class CloudSessions
    Public Property DropBoxToken As String
    Public Property PcloudUser As String
    Public Property PcloudPass As String
    Public Property FembedKey As String

    Public ReadOnly Property DropBox_Loggedin As Boolean
        Get
            Return Not String.IsNullOrEmpty(DropBoxToken)
        End Get
    End Property
    Public ReadOnly Property Pcloud_loggedin As Boolean
        Get
            Return Not String.IsNullOrEmpty(PcloudUser)
        End Get
    End Property
    Public ReadOnly Property Fembed_loggedin As Boolean
        Get
            Return Not String.IsNullOrEmpty(FembedKey)
        End Get
    End Property

    Public Async Function DropBox_Save(Url As String, Path As String) As Task
        Using c As New HttpClient
            c.DefaultRequestHeaders.Authorization = New Headers.AuthenticationHeaderValue("Bearer", DropBoxToken)
            Dim body = New StringContent(New JObject From {{"url", Url}, {"path", Path}}.ToString, Text.Encoding.UTF8, "application/json")
            Using r = Await c.PostAsync(Routed("https://api.dropboxapi.com/2/files/save_url"), body)
                r.EnsureSuccessStatusCode()
            End Using
        End Using
    End Function

    Public Async Function Pcloud_Save(Url As String, Path As String) As Task
        Dim q = $"?username={Uri.EscapeDataString(PcloudUser)}&password={Uri.EscapeDataString(If(PcloudPass, ""))}&url={Uri.EscapeDataString(Url)}&target=%2F"
        Using c As New HttpClient
            Using r = Await c.GetAsync(Routed("https://api.pcloud.com/downloadfile" & q))
                r.EnsureSuccessStatusCode()
            End Using
        End Using
    End Function

    ''' <summary>No Fembed service is known to this library.</summary>
    Public Function Fembed_Save(Url As String, Path As String) As Task
        Throw New NotSupportedException("Fembed is not available.")
    End Function

    ''' <summary>The address as sent: under $EXPORTTOCLOUD_SERVICE_ROOT/HOST/PATH when that is set.</summary>
    Private Shared Function Routed(url As String) As String
        Dim root = Environment.GetEnvironmentVariable("EXPORTTOCLOUD_SERVICE_ROOT")
        If String.IsNullOrEmpty(root) Then Return url
        Return root.TrimEnd("/"c) & "/" & url.Substring("https://".Length)
    End Function
End Class

''' <summary>mirrored.to uploads in progress: each entry holds the tickets it lists under "LastList".</summary>
Public Class MirRoredMe
    Public Shared ReadOnly Property InProcess As New List(Of Dictionary(Of String, Object))

    Public Shared Function ListUploadStatus_bytickets(tickets As JArray) As Task
        SyncLock InProcess
            InProcess.Add(New Dictionary(Of String, Object) From {{"LastList", tickets}})
        End SyncLock
        Return Task.CompletedTask
    End Function
End Class
