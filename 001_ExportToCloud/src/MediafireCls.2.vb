' Uploads a local file to Mediafire through its HTTP API in a fixed sequence. UploadFile first
' gets a session token and then an upload action token, both signed by Signature. It then walks
' the cloud path one folder at a time, checking each folder with folder/get_info and creating it
' through CreateFolder when the check fails. Next it gets resumable-upload info from
' GetUploadTicket, hands that to UploadClass, and polls PollUpload for the file link, and LogOut
' destroys the action token at the end. GetSsTkn, GetAtnTkn and LogOut turn a non-OK status into
' an exception built from Mediafire's error body, while PollUpload returns the error message
' instead.
Imports System.Net.Http
Imports Newtonsoft.Json
Imports System.Web
Partial Public Class MediafireCls
    Inherits ExportToCloud.cls

    ''' <summary>
    ''' Hashes email, password and the fixed application id with SHA-1, joined in that order and
    ''' UTF-8 encoded. BitConverter gives uppercase byte pairs joined by dashes, so removing the
    ''' dashes and lowering the case gives 40 hex digits; for example, bytes AB 0F become "AB-0F"
    ''' and then "ab0f". The value depends only on its inputs, so GetSsTkn and GetAtnTkn send the
    ''' same signature for one login.
    ''' </summary>
    Private Shared Function Signature(email As String, password As String) As String
        Using shaM As New System.Security.Cryptography.SHA1Managed()
            Dim Return_ = email + password + "<APPLICATION_ID>"
            Dim shaByt = shaM.ComputeHash(System.Text.Encoding.UTF8.GetBytes(Return_))
            Return BitConverter.ToString(shaByt).Replace("-", "").ToLower()
        End Using
    End Function

    ''' <summary>
    ''' Requests a session token with token_version 1. The body is read as the token object before
    ''' the status is checked. Only a 200 returns response.session_token; any other status rereads
    ''' the body as a Mediafire error and throws it with its message and code, so UploadFile stops
    ''' before any folder or upload call.
    ''' </summary>
    Private Shared Async Function GetSsTkn(email As String, password As String) As Task(Of String)
        Dim prms As New Dictionary(Of String, String) From {
            {"email", email},
            {"password", password},
            {"application_id", "<APPLICATION_ID>"},
            {"signature", MediafireCls.Signature(email, password)},
            {"token_version", "1"},
            {"response_format", "json"}
        }

        Using client As New Base.HttpClient
            Dim uri As New Uri("https://www.mediafire.com/api/1.5/user/get_session_token.php" & utilites.AsQueryString(prms))
            Using responseMsg = Await client.GetAsync(uri).ConfigureAwait(False)
                Dim resultContent = Await responseMsg.Content.ReadAsStringAsync()
                Dim resultObj = JsonConvert.DeserializeObject(Of json.JSON_MediafireGetSessionToken)(resultContent, Base.JSONhandler)
                If responseMsg.StatusCode = Net.HttpStatusCode.OK Then
                    Return resultObj.response.session_token
                Else
                    Dim ErrorObj = JsonConvert.DeserializeObject(Of json.JSON_MediafireError)(resultContent, Base.JSONhandler)
                    Throw ExceptionCls.CreateException(ErrorObj.response._ErrorMessage, ErrorObj.response._ErrorCode)
                End If
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Requests an action token of type upload, and the integer lifespan 24 goes into the string
    ''' dictionary as "24". The whole deserialized object is returned, and UploadFile reads
    ''' response.action_token from it for the upload ticket and for LogOut.
    ''' </summary>
    Private Shared Async Function GetAtnTkn(SessionToken As String, email As String, password As String) As Task(Of json.JSON_MediafireGetActionToken)
        Dim prms As New Dictionary(Of String, String) From {
                {"session_token", SessionToken},
                {"type", "upload"},
                {"lifespan", 24},
                {"signature", MediafireCls.Signature(email, password)},
                {"response_format", "json"}
        }

        Using client As New Base.HttpClient
            Dim uri As New Uri("https://www.mediafire.com/api/1.5/user/get_action_token.php" & utilites.AsQueryString(prms))
            Using responseMsg = Await client.GetAsync(uri).ConfigureAwait(False)
                Dim resultContent = Await responseMsg.Content.ReadAsStringAsync()
                Dim resultObj = JsonConvert.DeserializeObject(Of json.JSON_MediafireGetActionToken)(resultContent, Base.JSONhandler)
                If responseMsg.StatusCode = Net.HttpStatusCode.OK Then
                    Return resultObj
                Else
                    Dim ErrorObj = JsonConvert.DeserializeObject(Of json.JSON_MediafireError)(resultContent, Base.JSONhandler)
                    Throw ExceptionCls.CreateException(ErrorObj.response._ErrorMessage, ErrorObj.response._ErrorCode)
                End If
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Destroys the action token obtained by GetAtnTkn. On a 200 nothing is read from the body. On
    ''' any other status it throws the Mediafire error message and code, and that exception escapes
    ''' UploadFile before the link is returned.
    ''' </summary>
    Private Shared Async Function LogOut(SessionToken As String, ActionToken As String) As Task
        Dim prms As New Dictionary(Of String, String) From {
                {"session_token", SessionToken},
                {"response_format", "json"},
                {"action_token", ActionToken}
        }

        Using client As New Base.HttpClient
            Dim uri As New Uri("https://www.mediafire.com/api/1.5/user/destroy_action_token.php" & utilites.AsQueryString(prms))
            Using responseMsg = Await client.GetAsync(uri).ConfigureAwait(False)
                Dim resultContent = Await responseMsg.Content.ReadAsStringAsync()
                If responseMsg.StatusCode <> Net.HttpStatusCode.OK Then
                    Dim ErrorObj = JsonConvert.DeserializeObject(Of json.JSON_MediafireError)(resultContent, Base.JSONhandler)
                    Throw ExceptionCls.CreateException(ErrorObj.response._ErrorMessage, ErrorObj.response._ErrorCode)
                End If
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Runs the whole export and returns the link found by polling. The token calls come first
    ''' because every later request carries the session token and the ticket needs the action token.
    ''' A failure in either call throws before the step changes to Uploding.
    ''' </summary>
    Public Overrides Async Function UploadFile(pathOfFileSystem As String, pathOfCloud As String) As Task(Of String)
        Dim sessionToken = Await GetSsTkn(Login.Email, Login.Password)
        Dim json_ActToken = Await GetAtnTkn(sessionToken, Login.Email, Login.Password)
        ChangeStepTo(s2.Uploding)

        Dim subFolders As String()
        ' A path containing a slash is taken to start with one, and that first character is cut
        ' before splitting: "/a/b" becomes "a/b" and then {"a", "b"}. A path with no slash is
        ' treated as a single folder name.
        If pathOfCloud.Contains("/") Then
            pathOfCloud = pathOfCloud.Substring(1)
            subFolders = pathOfCloud.Split("/"c)
        Else
            subFolders = {pathOfCloud}
        End If

        Dim DestinationFolder As String = "/"
        Dim t_DestinationFolder As String = "/"
        ' t_DestinationFolder grows by one segment on each pass, so for {"a", "b"} it is "/a/" and
        ' then "/a/b/". DestinationFolder holds the parent used when a folder has to be created.
        For Each _e As String In subFolders
            t_DestinationFolder = t_DestinationFolder + _e + "/"

            ' The accumulated path is sent as the folder key, so the status shows whether
            ' Mediafire resolves that path.
            Dim prms As New Dictionary(Of String, String) From {
                {"session_token", sessionToken},
                {"response_format", "json"},
                {"key", t_DestinationFolder}
            }
            Using client As New HttpClient
                Dim uri As New Uri("https://www.mediafire.com/api/folder/get_info.php" & utilites.AsQueryString(prms))
                Using responseMsg = Await client.GetAsync(uri).ConfigureAwait(False)
                    Dim resultContent = Await responseMsg.Content.ReadAsStringAsync()

                    Dim folderInfo As New json.JSON_MediafireCreateFolder
                    If responseMsg.StatusCode = Net.HttpStatusCode.OK Then
                        folderInfo = JsonConvert.DeserializeObject(Of json.JSON_MediafireCreateFolder)(resultContent, JSONhandler)
                        DestinationFolder = folderInfo.response.folder_key
                    Else
                        folderInfo = JsonConvert.DeserializeObject(Of json.JSON_MediafireCreateFolder)(resultContent, JSONhandler)
                    End If
                    ' A folder that already exists, or a 401, takes this branch and the accumulated
                    ' path is used. Otherwise the folder is created under the current destination,
                    ' which then becomes the accumulated path.
                    If (responseMsg.StatusCode = Net.HttpStatusCode.OK) Or (responseMsg.StatusCode = Net.HttpStatusCode.Unauthorized) Then
                        DestinationFolder = t_DestinationFolder
                    Else
                        ' Up to five CreateFolder calls, each allowed two further attempts on a
                        ' 500, so one folder can cost as many as fifteen create requests. A True
                        ' result stops the loop; only after the fifth failure does the step become
                        ' UploadFailed.
                        Dim retryCount As Integer = 5
                        For stepCount As Integer = 1 To retryCount
                            Select Case Await MediafireCls.CreateFolder(sessionToken, DestinationFolder, _e, 2)
                                Case True
                                    DestinationFolder = t_DestinationFolder
                                    Exit For
                                Case Else
                                    If retryCount = stepCount Then
                                        ChangeStepTo(s2.UploadFailed)
                                    End If
                            End Select
                        Next
                    End If

                End Using
            End Using
        Next

        Dim pollCount As Integer = 0
        ' One upload ticket and one upload; the polling below does not upload again.
        Dim util As New UploadClass(pathOfFileSystem, Await MediafireCls.GetUploadTicket(sessionToken, json_ActToken.response.action_token, DestinationFolder), sessionToken)
        ' pollCount starts at 0, so the first PollUpload below always overwrites the string
        ' DoUpload returns. Polling uses util.key, read from the UploadClass after the upload.
        Dim result As String = Await util.DoUpload()
DoPoll:
        ' Passes with pollCount 0 to 4 poll for the link, and poll again 5 seconds later while
        ' the result is Nothing. That allows at most five polls of the one upload. After the
        ' fifth, the step becomes UploadFailed and Nothing is returned.
        Select Case pollCount
            Case 5
                ChangeStepTo(s2.UploadFailed)
            Case 0 To 4
                pollCount = pollCount + 1
                result = Await PollUpload(sessionToken, util.key)
                If result = Nothing Then Await Task.Delay(TimeSpan.FromSeconds(5)) : GoTo DoPoll
            Case Else
        End Select
        ' Runs after polling whether or not a link arrived; if it throws, the exception takes the
        ' place of the return value.
        Await LogOut(sessionToken, json_ActToken.response.action_token)

        Return result
    End Function

    ''' <summary>
    ''' Asks for the upload state of the given key. A 200 yields FileUrl from the complete-upload
    ''' object, and an empty or missing FileUrl makes UploadFile wait and poll again. Any other
    ''' status returns the error message text instead of throwing, so a non-empty message ends
    ''' UploadFile's polling and becomes its result.
    ''' </summary>
    Private Shared Async Function PollUpload(SessionToken As String, key As String) As Task(Of String)
        Dim prms As New Dictionary(Of String, String) From {
                {"session_token", SessionToken},
                {"response_format", "json"},
                {"key", key}
        }

        Using client As New Base.HttpClient
            Dim uri As New Uri("https://www.mediafire.com/api/upload/poll_upload.php" & utilites.AsQueryString(prms))
            Using responseMsg = Await client.GetAsync(uri).ConfigureAwait(False)
                Dim resultContent = Await responseMsg.Content.ReadAsStringAsync()
                If responseMsg.StatusCode = Net.HttpStatusCode.OK Then
                    Return JsonConvert.DeserializeObject(Of json.JSON_MediafireCompleteUpload)(resultContent, Base.JSONhandler).FileUrl
                Else
                    Return JsonConvert.DeserializeObject(Of json.JSON_MediafireError)(resultContent, Base.JSONhandler).response._ErrorMessage
                End If
            End Using
        End Using
    End Function

End Class
