' Gets the resumable-upload ticket that UploadFile passes to UploadClass, for the folder path
' built by the folder walk.
Imports System.Net.Http
Imports System.IO
Imports Newtonsoft.Json
Imports System.Web
Partial Public Class MediafireCls
    Inherits ExportToCloud.cls

    ''' <summary>
    ''' The file name, size and hash are all taken from the resource value, which is used as a file
    ''' path. FileInfo.Length throws FileNotFoundException if that path does not exist, before any
    ''' request is sent. A 200 returns the full ticket object; any other status throws the Mediafire
    ''' error message and code.
    ''' </summary>
    Public Overloads Shared Async Function GetUploadTicket(SessionToken As String, ActionToken As String, DestinationFolder As String) As Task(Of json.JSON_MediafireGetUploadTicket)
        Dim prms As New Dictionary(Of String, String) From {
            {"session_token", SessionToken},
            {"response_format", "json"},
            {"filename", My.Resources.GetUploadTicketFeilImg},
            {"size", New System.IO.FileInfo(My.Resources.GetUploadTicketFeilImg).Length},
            {"action_on_duplicate", "force"},
            {"hash", Base._hash.CalcHashValue(My.Resources.GetUploadTicketFeilImg)},
            {"upload_key", DestinationFolder},
            {"action_token", ActionToken}
        }

        Using client As New Base.HttpClient
            Dim uri As New Uri("https://www.mediafire.com/api/upload/get_resumable_upload_info.php" & utilites.AsQueryString(prms))
            Using responseMsg = Await client.GetAsync(uri).ConfigureAwait(False)
                Dim resultContent = Await responseMsg.Content.ReadAsStringAsync()

                If responseMsg.StatusCode = Net.HttpStatusCode.OK Then
                    Return JsonConvert.DeserializeObject(Of json.JSON_MediafireGetUploadTicket)(resultContent, Base.JSONhandler)
                Else
                    Dim ErrorObj = JsonConvert.DeserializeObject(Of json.JSON_MediafireError)(resultContent, Base.JSONhandler)
                    Throw ExceptionCls.CreateException(ErrorObj.response._ErrorMessage, ErrorObj.response._ErrorCode)
                End If

            End Using
        End Using
    End Function

End Class
