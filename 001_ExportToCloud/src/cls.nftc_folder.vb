' Creates one named folder under a parent key on Mediafire, retrying on server errors and
' reporting success as a Boolean.
Imports System.Net.Http
Imports Newtonsoft.Json
Imports System.Web
Partial Public Class MediafireCls
    Inherits ExportToCloud.cls

    ''' <summary>
    ''' Only a 200 returns True. A 500 calls this function again with attempts reduced by one, so
    ''' attempts 2 allows at most three requests: a 500 at 2, a 500 at 1, then a 500 at 0 returns
    ''' Nothing. Nothing in a Boolean function is False, so a 409, exhausted retries and any other
    ''' status all reach the caller as False. The Do block returns on its first pass.
    ''' </summary>
    Public Shared Async Function CreateFolder(SessionToken As String, DestinationFolder As String, FolderName As String, attempts As Integer) As Task(Of Boolean)
        Dim prms As New Dictionary(Of String, String) From {
                {"session_token", SessionToken},
                {"response_format", "json"},
                {"foldername", FolderName},
                {"action_on_duplicate", "keep"},
                {"parent_key", DestinationFolder}
        }

        Using client As New HttpClient
            Dim uri As New Uri("https://www.mediafire.com/api/folder/create.php" & utilites.AsQueryString(prms))
            Using responseMsg = Await client.GetAsync(uri).ConfigureAwait(False)
                Dim resultContent = Await responseMsg.Content.ReadAsStringAsync()
                Dim DesResultObj = JsonConvert.DeserializeObject(Of json.JSON_MediafireCreateFolder)(resultContent, JSONhandler)
                If responseMsg.StatusCode = Net.HttpStatusCode.OK Then
                    Return True
                ElseIf responseMsg.StatusCode = Net.HttpStatusCode.InternalServerError Then
                    If attempts = 0 Then
                        Return Nothing
                    Else
                        Do
                            Return Await CreateFolder(SessionToken, DestinationFolder, FolderName, attempts - 1)
                        Loop
                    End If
                ElseIf responseMsg.StatusCode = Net.HttpStatusCode.Conflict Then
                    Return False
                Else
                    Return Nothing
                End If

            End Using
        End Using
    End Function
End Class
