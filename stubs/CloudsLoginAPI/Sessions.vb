' Stand-in for CloudsLoginAPI (the maker's saved-logins library): the mirrored.to upload list that
' MediaFireExplorer's MainForm reads.
Imports Newtonsoft.Json.Linq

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
