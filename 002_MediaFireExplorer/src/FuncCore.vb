' Stateless shared helpers for the explorer UI. They list the installed font names, shorten a URL
' through the TinyURL API and pop up a browser-choice menu for a link. They also quote CSV fields
' and format byte sizes. Logging adds records to a LiteDB file under the startup folder, opening
' and closing it for every entry. SortingDatabase reorders a list of those LoggingTable records
' that is already loaded. None of these methods calls another in this class.
Imports LiteDB
Imports MediaFire_Explorer.Ecw
Imports System.Net.Http
Imports System.Threading
Imports WinControls.ListView

Public Class FuncCore
    ''' <summary>
    ''' With no As clause the declared return type is Object, so callers get the String array of
    ''' family names boxed.
    ''' </summary>
    Public Shared Function fontNames()
        Return FontFamily.Families.Select(Function(f) f.Name).ToArray()
    End Function

    ''' <summary>
    ''' Sends one GET request and returns the response body unchanged, without examining the status
    ''' code. The token cancels only the send, not the body read.
    ''' </summary>
    Public Shared Async Function GET_TinyUrl(TheUrl As String, Optional token As CancellationToken = Nothing) As _
            Task(Of String)

        Using client As New HttpClient()
            ' If() falls back to the public host only when TINYURL_BASE is unset (Nothing). The
            ' target URL is escaped so it survives as a single query value.
            Using request As New HttpRequestMessage(HttpMethod.Get, If(Environment.GetEnvironmentVariable("TINYURL_BASE"), "http://tinyurl.com") & "/api-create.php?url=" & Uri.EscapeUriString(TheUrl))
                Using response = Await client.SendAsync(request, HttpCompletionOption.ResponseContentRead, token)
                    Return Await response.Content.ReadAsStringAsync()
                End Using
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Builds a new menu on each call, in which each item opens AddressUrl in a named browser, the
    ''' default browser or Notepad. The Try only covers building and showing the menu, and the
    ''' method always returns Nothing. A click runs after this method has returned, so a browser
    ''' that fails to start raises its exception from the click handler, not here.
    ''' </summary>
    Public Shared Function TokenContextMenu(AddressUrl As String, Contrl As Control, Optional Title As String = Nothing)
        Try
            Dim cm As New ContextMenu With {
                    .RightToLeft = RightToLeft.No
            }
            With cm
                Dim FirefoxSearchContextmenu As New MenuItem With {
                        .Text = "Firefox"
                        }
                ' Each lambda captures AddressUrl. The browser is found by executable name, so it
                ' must be resolvable by the shell.
                AddHandler FirefoxSearchContextmenu.Click, Sub() Process.Start("firefox", AddressUrl)
                .MenuItems.Add(FirefoxSearchContextmenu)
                Dim ChromeSearchContextmenu As New MenuItem With {
                        .Text = "Chrome"
                        }
                AddHandler ChromeSearchContextmenu.Click, Sub() Process.Start("chrome", AddressUrl)

                .MenuItems.Add(ChromeSearchContextmenu)
                Dim OperaSearchContextmenu As New MenuItem With {
                        .Text = "Opera"
                        }
                AddHandler OperaSearchContextmenu.Click, Sub() Process.Start("opera", AddressUrl)

                .MenuItems.Add(OperaSearchContextmenu)
                Dim IESearchContextmenu As New MenuItem With {
                        .Text = "InternetExplorer"
                        }
                AddHandler IESearchContextmenu.Click, Sub() Process.Start("iexplore", AddressUrl)
                .MenuItems.Add(IESearchContextmenu)
                Dim DefaultBrowserContextmenu As New MenuItem With {
                        .Text = "Default Browser"
                        }
                AddHandler DefaultBrowserContextmenu.Click, Sub() Process.Start(AddressUrl)
                .MenuItems.Add(DefaultBrowserContextmenu)
                Dim OtherContextMenu As New MenuItem With {
                        .Text = "Others"
                        }
                ' A Title of "upload" gives the window title "get upload token". If Title is
                ' Nothing, String.Format inserts an empty string.
                AddHandler OtherContextMenu.Click, Sub() NotepadHelper.ShowMessage(AddressUrl, String.Format("get {0} token", Title))
                .MenuItems.Add(OtherContextMenu)
                ' Anchors the menu at the control's bottom edge, 16 pixels in from its right edge.
                .Show(Contrl, New Point(Contrl.Width - 16, Contrl.Height))
            End With

        Catch ex As Exception
        End Try
        Return Nothing
    End Function

    ''' <summary>One field of a comma-separated line: quoted when it holds a comma, quote or line break.</summary>
    Public Shared Function CsvField(value As Object) As String
        ' For example, a"b,c becomes "a""b,c" (with the outer quotes added), while abc is returned
        ' as is; Nothing becomes an empty field.
        Dim s As String = If(value Is Nothing, String.Empty, value.ToString())
        If s.IndexOfAny({","c, """"c, ControlChars.Cr, ControlChars.Lf}) >= 0 Then
            Return """" & s.Replace("""", """""") & """"
        End If
        Return s
    End Function

    Public Shared Function ConvSize(Size As String) As String
        ' Passes the size string to ISisFunctions.Bytes_To_KbMbGb.SetBytes and returns its text
        ' unchanged.
        Return ISisFunctions.Bytes_To_KbMbGb.SetBytes(Size)
    End Function

    ''' <summary>
    ''' Opens Settings\Log.db for each entry and disposes it afterwards, so the file is released
    ''' between writes. Returns True once the record is inserted. A LiteException is shown in a
    ''' message box and returns False; any other exception propagates to the caller.
    ''' </summary>
    Public Shared Function Logging(Tsk As LoggingTable.LoggingEnum, desc As String, Optional note As String = Nothing) As Boolean
        Try
            Using db As New LiteDatabase(Application.StartupPath & "\Settings\Log.db")
                Dim col As LiteCollection(Of LoggingTable) = db.GetCollection(Of LoggingTable)("Logs")
                ' Called on every write. It makes sure a unique index on _id exists before the
                ' insert.
                col.EnsureIndex(Function(x) x._id, True)

                col.Insert(New LoggingTable() With {
                   .Task = Tsk,
                   .Description = desc,
                   .Note = note,
                   .TaskDate = DateTime.Now})
                Return True
            End Using
        Catch ex As LiteDB.LiteException
            MsgBox(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Each case builds a new list with ToList, so the caller's list keeps its order. An enum value
    ''' that matches no case returns the input list itself. OrderBy is stable, so ties keep their
    ''' input order. Task sorts by the enum's numeric value, and a Nothing Description or Note sorts
    ''' first in AtoZ.
    ''' </summary>
    Public Shared Function SortingDatabase(ResultLis As List(Of LoggingTable), ByVal sort_by As SortBYEnum, ByVal sort_az As SortAZEnum)
        Select Case sort_az
            Case SortAZEnum.AtoZ
                Select Case sort_by
                    Case SortBYEnum.ID
                        ResultLis = ResultLis.OrderBy(Function(f) f._id).ToList()
                    Case SortBYEnum.Description
                        ResultLis = ResultLis.OrderBy(Function(f) f.Description).ToList()
                    Case SortBYEnum.Note
                        ResultLis = ResultLis.OrderBy(Function(f) f.Note).ToList()
                    Case SortBYEnum.Task
                        ResultLis = ResultLis.OrderBy(Function(f) f.Task).ToList()
                    Case SortBYEnum.TaskDate
                        ResultLis = ResultLis.OrderBy(Function(f) f.TaskDate).ToList()
                End Select
            Case SortAZEnum.ZtoA
                Select Case sort_by
                    Case SortBYEnum.ID
                        ResultLis = ResultLis.OrderByDescending(Function(f) f._id).ToList()
                    Case SortBYEnum.Description
                        ResultLis = ResultLis.OrderByDescending(Function(f) f.Description).ToList()
                    Case SortBYEnum.Note
                        ResultLis = ResultLis.OrderByDescending(Function(f) f.Note).ToList()
                    Case SortBYEnum.Task
                        ResultLis = ResultLis.OrderByDescending(Function(f) f.Task).ToList()
                    Case SortBYEnum.TaskDate
                        ResultLis = ResultLis.OrderByDescending(Function(f) f.TaskDate).ToList()
                End Select
        End Select
        Return ResultLis
    End Function

    ''' <summary>
    ''' Chooses the key SortingDatabase orders by; SortAZEnum chooses the direction.
    ''' </summary>
    Public Enum SortBYEnum
        ID
        Task
        Description
        Note
        TaskDate
    End Enum

    Public Enum SortAZEnum
        AtoZ
        ZtoA
    End Enum
End Class
