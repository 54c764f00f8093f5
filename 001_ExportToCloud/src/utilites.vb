' Stand-alone shared helpers for building query strings, random tokens and SHA-1 hex digests,
' pulling links out of page text, checking certificates and fetching a file. The helpers share no
' state, and each call stands on its own. The token menu hands an address either to a browser
' process or, through NotepadHelper.ShowMessage, to a Notepad window. The download helper turns
' HTTP receive progress into ReportStatus objects for the caller's IProgress.
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Threading
Imports System.Net.Http
Imports System.Net.Http.Handlers

Public Class utilites
    ''' <summary>
    ''' An empty dictionary returns "" rather than "?", and a Nothing dictionary throws from Any.
    ''' Entries with empty values are skipped, so {"a":"1","b":"","c":"x y"} gives "?a=1&amp;c=x+y".
    ''' If every value is empty, the result is just "?".
    ''' </summary>
    Public Shared Function AsQueryString(ByVal parameters As Dictionary(Of String, String)) As String
        If Not parameters.Any() Then Return String.Empty
        Dim stringBuilder = New System.Text.StringBuilder("?")
        Dim separator = String.Empty

        For Each kvp In parameters.Where(Function(P) Not String.IsNullOrEmpty(P.Value))
            stringBuilder.AppendFormat("{0}{1}={2}", separator, System.Net.WebUtility.UrlEncode(kvp.Key), System.Net.WebUtility.UrlEncode(kvp.Value))
            ' The first pair gets no separator and every later pair is prefixed with "&".
            separator = "&"
        Next
        Return stringBuilder.ToString()
    End Function

    ''' <summary>
    ''' The length argument sets the size of the result; each character is drawn from 26 lowercase
    ''' letters and 10 digits.
    ''' </summary>
    Public Shared Function RandomStr10Chr(ByVal length As Integer) As String
        Dim random As New Random()
        ' Repeats the alphabet once per output character and picks one random character from each
        ' copy, so length 0 gives "".
        Return New String(Enumerable.Repeat("abcdefghijklmnopqrstuvwxyz0123456789", length).Select(Function(s) s(random.Next(s.Length))).ToArray())
    End Function

    Public Shared Function BytesToStream(byteArray() As Byte) As Stream
        ' The stream is backed by the given array and starts at position 0.
        Return New MemoryStream(byteArray)
    End Function

    ''' <summary>
    ''' استخراج آدرس از متن صفحه وب 
    ''' </summary>
    ''' <param name="HTMLString"></param>
    ''' <param name="HTTPS">استخراج آدرس های https</param>
    ''' <returns></returns>
    Public Shared Function ExtractLinks(HTMLString As String, HTTPS As Boolean) As List(Of String)
        Dim regex As Regex = New Regex(String.Format("\b(?:{0}?://|www\.)\S+\b", If(HTTPS, "https", "http")), RegexOptions.IgnoreCase Or RegexOptions.Compiled)
        Dim mc As MatchCollection = regex.Matches(HTMLString)
        Dim MyList As New List(Of String)
        For Each match As Match In mc
            MyList.Add(match.Value)
        Next
        Return MyList
    End Function

    ''' <summary>
    ''' Hashes from the stream's current position to its end. Disposing the BufferedStream also
    ''' closes the stream that was passed in.
    ''' </summary>
    Public Shared Function hs1FileHash(ByVal FileStream As Stream) As String
        Using bs As New BufferedStream(FileStream)
            Using s1 As New System.Security.Cryptography.SHA1Managed
                Dim hash As Byte() = s1.ComputeHash(bs)
                Dim sb As New System.Text.StringBuilder(2 * hash.Length)
                For Each b As Byte In hash
                    ' Each byte becomes two uppercase hex digits (10 gives "0A"), so a SHA-1
                    ' digest yields 40 characters.
                    sb.AppendFormat("{0:X2}", b)
                Next
                Return sb.ToString
            End Using
        End Using
    End Function

    Public Shared Function hs1FileHash(ByVal BArray As Byte()) As String
        ' Gives the same digest as the stream overload for the same bytes.
        Using bs As New BufferedStream(New System.IO.MemoryStream(BArray))
            Using s1 As New System.Security.Cryptography.SHA1Managed
                Dim hash As Byte() = s1.ComputeHash(bs)
                Dim sb As New System.Text.StringBuilder(2 * hash.Length)
                For Each b As Byte In hash
                    sb.AppendFormat("{0:X2}", b)
                Next
                Return sb.ToString
            End Using
        End Using
    End Function

    Public Shared Function AcceptAllCertifications(ByVal sender As Object, ByVal certification As System.Security.Cryptography.X509Certificates.X509Certificate, ByVal chain As System.Security.Cryptography.X509Certificates.X509Chain, ByVal sslPolicyErrors As System.Net.Security.SslPolicyErrors) As Boolean
        ' Returns True only when the platform reported no policy errors; any name, chain or
        ' missing-certificate error gives False.
        Return sslPolicyErrors = System.Net.Security.SslPolicyErrors.None
    End Function

    ''' <summary>
    ''' Builds a six-item menu under the control; nothing is returned, and any exception while
    ''' building or showing it is swallowed.
    ''' </summary>
    Public Shared Function TokenContextMenu(ByVal AddressUrl As String, ByVal Contrl As Control, Optional ByVal Title As String = Nothing)
        Try
            Dim ON_TAB As New ContextMenu
            ON_TAB.RightToLeft = False
            Dim mnu_BrowserF As New MenuItem()
            mnu_BrowserF.Text = "Firefox"
            AddHandler mnu_BrowserF.Click,
                Sub(sender As Object, e As EventArgs)
                    ' Each click starts the process on its own thread, so launching the browser
                    ' does not block the UI thread.
                    Dim User2Proc = New Threading.Thread(
                            Sub()
                                System.Diagnostics.Process.Start("firefox", AddressUrl)
                            End Sub)
                    User2Proc.Start()
                End Sub
            ON_TAB.MenuItems.Add(mnu_BrowserF)
            Dim mnu_Browser As New MenuItem()
            mnu_Browser.Text = "Chrome"
            AddHandler mnu_Browser.Click,
                Sub(sender As Object, e As EventArgs)
                    Dim User2Proc = New Threading.Thread(
                                Sub()
                                    System.Diagnostics.Process.Start("chrome", AddressUrl)
                                End Sub)
                    User2Proc.Start()
                End Sub
            ON_TAB.MenuItems.Add(mnu_Browser)
            Dim mnu_BrowserO As New MenuItem()
            mnu_BrowserO.Text = "Opera"
            AddHandler mnu_BrowserO.Click,
                Sub(sender As Object, e As EventArgs)
                    Dim User2Proc = New Threading.Thread(
                                Sub()
                                    System.Diagnostics.Process.Start("opera", AddressUrl)
                                End Sub)
                    User2Proc.Start()
                End Sub
            ON_TAB.MenuItems.Add(mnu_BrowserO)
            Dim mnu_BrowserX As New MenuItem()
            mnu_BrowserX.Text = "InternetExplorer"
            AddHandler mnu_BrowserX.Click,
                Sub(sender As Object, e As EventArgs)
                    Dim User2Proc = New Threading.Thread(
                            Sub()
                                System.Diagnostics.Process.Start("iexplore", AddressUrl)
                            End Sub)
                    User2Proc.Start()
                End Sub
            ON_TAB.MenuItems.Add(mnu_BrowserX)
            Dim mnu_BrowserD As New MenuItem()
            mnu_BrowserD.Text = "Default Browser"
            AddHandler mnu_BrowserD.Click,
                Sub(sender As Object, e As EventArgs)
                    Dim User2Proc = New Threading.Thread(
                                Sub()
                                    ' Passing only the address leaves the choice of program to the
                                    ' shell's default handler for it.
                                    System.Diagnostics.Process.Start(AddressUrl)
                                End Sub)
                    User2Proc.Start()
                End Sub
            ON_TAB.MenuItems.Add(mnu_BrowserD)
            Dim mnu_Browser_2 As New MenuItem()
            mnu_Browser_2.Text = "Others"
            AddHandler mnu_Browser_2.Click,
            Sub(sender As Object, e As EventArgs)
                Dim User2Proc = New Threading.Thread(
                        Sub()
                            ' Opens Notepad holding the address so it can be copied elsewhere;
                            ' with Title left as Nothing the caption reads "get  token".
                            NotepadHelper.ShowMessage(message:=AddressUrl, title:=$"get {Title} token")
                        End Sub)
                User2Proc.Start()
            End Sub
            ON_TAB.MenuItems.Add(mnu_Browser_2)
            ' Pops the menu at the control's bottom edge, 16 pixels in from its right side.
            ON_TAB.Show(Contrl, New Point(Contrl.Width - 16, Contrl.Height))
        Catch ex As Exception
        End Try
    End Function

    Public Shared Async Function DownloadFileAsStream(ByVal FileUrl As String, Optional ReportCls As IProgress(Of ReportStatus) = Nothing,
                                                      Optional TimeOut As Integer = 60,
                                                      Optional token As CancellationToken = Nothing) As Task(Of Stream)
        Dim progressHandler As New ProgressMessageHandler(New HttpClientHandler())
        AddHandler progressHandler.HttpReceiveProgress,
        Function(sender, e)
            ReportCls?.Report(New ReportStatus With {
                                 .ProgressPercentage = CStr(e.ProgressPercentage),
                                 .BytesTransferred = CStr(e.BytesTransferred),
                                 .TotalBytes = CStr(If(e.TotalBytes.HasValue, CType(e.TotalBytes, Long), 0)),
                                 .TextStatus = "Dowloading..."
                             })
        End Function
        Using httpClient As New HttpClient(progressHandler)
            Return Await httpClient.GetStreamAsync(FileUrl)
        End Using
    End Function
End Class
