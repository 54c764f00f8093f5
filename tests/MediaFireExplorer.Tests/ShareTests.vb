Imports System.IO
Imports System.Net.Http
Imports MediaFire_Explorer
Imports StandInServer

''' <summary>Privacy, share/direct/one-time links, the account's public links and the exports, from the window.</summary>
Public Class ShareTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Every form opened through Window is closed after each test, so the next Open starts from
        ' a clean state.
        Window.Close()
    End Sub

    Private Shared Function Node(form As MainForm, name As String) As CustomsItemNode
        ' First takes the first root node whose visible text matches. The tests give their items
        ' distinct names.
        Return form.GrandRoot.Nodes.Cast(Of CustomsItemNode).First(Function(n) n.Text = name)
    End Function

    Private Shared Function Fetch(url As String) As Byte()
        Using c As New HttpClient()
            ' Result blocks until the download finishes. A failed request makes it throw, which
            ' OneTimeLinkSendsTheDialogsChoices relies on with ThrowsAny.
            Return c.GetByteArrayAsync(url).Result
        End Using
    End Function

    <Fact>
    Public Sub DirectLinkOfOneFileAndOfTheCheckedFiles()
        Dim acc = NewAccount()
        ' There are two files and a folder. The folder D is checked along with b.txt later, and
        ' only b.txt's link is asserted.
        acc.AddFile("a.txt", New Byte() {1}) : acc.AddFile("b.txt", New Byte() {2}) : acc.AddFolder("D")
        Dim form = Open()
        SignIn(form, acc.Email, acc.Password)
        form.TreeListView1.SelectedNode = Node(form, "a.txt")
        form.MB_DirectLink.PerformClick()
        ' The wait ends when the node holds its link. That link must then appear in the status bar
        ' and on the clipboard, and fetching it must return the file's one byte.
        PumpUntil(Function() Node(form, "a.txt")._Directlink <> "")
        Assert.Equal(Node(form, "a.txt")._Directlink, form.L_status.Text)
        Assert.Equal(New Byte() {1}, Fetch(form.L_status.Text))
        Assert.Equal(form.L_status.Text, Clipboard.GetText())

        ' The checked-items command reads the check boxes, not the selection. a.txt stays selected
        ' but unchecked, so the clipboard must end up holding b.txt's link.
        For Each n In {"b.txt", "D"} : Node(form, n).Checked = True : Next
        form.DirectLinkOfAllCheckedItemsToolStripMenuItem.PerformClick()
        PumpUntil(Function() Node(form, "b.txt")._Directlink <> "")
        Assert.Equal(New Byte() {2}, Fetch(Node(form, "b.txt")._Directlink))
        Assert.Equal(Node(form, "b.txt")._Directlink, Clipboard.GetText())
    End Sub

    <Fact>
    Public Sub PrivacyOfOneItemAndOfTheCheckedItems()
        Dim acc = NewAccount()
        Dim a = acc.AddFile("a.txt", New Byte() {1}), b = acc.AddFile("b.txt", New Byte() {2}), d = acc.AddFolder("D")
        Dim form = Open()
        SignIn(form, acc.Email, acc.Password)
        form.TreeListView1.SelectedNode = Node(form, "a.txt")
        form.MB_SetPublic.PerformClick()
        ' The node's _Shared flag follows the public state. The single-item command must leave
        ' b.txt private.
        PumpUntil(Function() Node(form, "a.txt")._Shared)
        Assert.Equal("public", a.Privacy)
        Assert.Equal("private", b.Privacy)

        For Each n In {"b.txt", "D"} : Node(form, n).Checked = True : Next
        form.PublicAllCheckedItemsToolStripMenuItem.PerformClick()
        ' Both checked items, including the folder, must turn public before their records are
        ' read.
        PumpUntil(Function() Node(form, "D")._Shared AndAlso Node(form, "b.txt")._Shared)
        Assert.Equal({"public", "public"}, {b.Privacy, d.Privacy})
        form.PrivateAllCheckedItemsToolStripMenuItem.PerformClick()
        PumpUntil(Function() Not Node(form, "D")._Shared AndAlso Not Node(form, "b.txt")._Shared)
        Assert.Equal({"private", "private"}, {b.Privacy, d.Privacy})
        ' MB_SetPrivate acts on the selected a.txt, which was never checked.
        form.MB_SetPrivate.PerformClick()
        PumpUntil(Function() Not Node(form, "a.txt")._Shared)
        Assert.Equal("private", a.Privacy)
        ' Once a.txt is private again, its row must be drawn in black.
        Assert.Equal(Drawing.Color.Black, Node(form, "a.txt").ForeColor)
    End Sub

    <Fact>
    Public Sub ShareLinksOfTheCheckedItemsAreShownAndShortened()
        Dim acc = NewAccount()
        Dim a = acc.AddFile("a.txt", New Byte() {1}), b = acc.AddFile("b.txt", New Byte() {2})
        Dim form = Open()
        SignIn(form, acc.Email, acc.Password)
        For Each n In {"a.txt", "b.txt"} : Node(form, n).Checked = True : Next
        ' These are captured inside the dialog action and asserted after the click returns. An
        ' exception thrown inside the action would only be added to Errors.
        Dim lines As String() = Nothing, shorts As String() = Nothing, title As String = Nothing
        OnDialog(Of _AddUrls)(Sub(dlg)
                                  ' Finally closes the dialog even if a step fails. Otherwise the
                                  ' blocked click would wait for the watcher's 15-second timeout.
                                  Try
                                      lines = dlg.T_UrlsLines.Lines : title = dlg.L_apptitle.Text
                                      ' A line the shortener refuses shows its reason and stays as it is.
                                      dlg.T_UrlsLines.Lines = lines.Concat({"not a link"}).ToArray()
                                      dlg.CB_Shorten.Checked = True
                                      dlg.B_Start.PerformClick()
                                      ' The line the shortener refused produces one message box.
                                      ' The box is read back only after that message has been
                                      ' answered.
                                      PumpUntil(Function() Messages.Count > 0)
                                      shorts = dlg.T_UrlsLines.Lines
                                  Finally
                                      dlg.Close()
                                  End Try
                              End Sub)
        ' The click returns only once the modal dialog has closed, so every captured value is set
        ' from here on.
        form.ShareAllCheckedItemsToolStripMenuItem.PerformClick()
        Assert.Empty(Errors)
        Assert.Equal("Public Url", title)
        ' The lines were read before the extra line was added, so they hold just the two share
        ' links.
        Assert.Equal(2, lines.Length)
        ' Assert.Single both checks that there is one message and returns it. Its text must be the
        ' shortener's refusal reason.
        Assert.Equal("INVALID_URI", Assert.Single(Messages))
        Assert.Equal("not a link", shorts(2))
        Assert.StartsWith(Stand.BaseUrl, lines(0))
        Assert.Contains(a.Key, lines(0)) : Assert.Contains(b.Key, lines(1))
        ' The box shows the short links in place of the long ones; closing sends nothing more to the shortener.
        Dim shortened = Stand.Get(Of ShortLinks)().Links
        Pump(1000)
        For i = 0 To 1
            ' The code is what follows the short-link prefix. For a short link equal to that
            ' prefix followed by "abc", the code is "abc".
            Dim code = shorts(i).Substring((Stand.BaseUrl & "/shortlinks/s/").Length)
            ' The server's threads write this dictionary, so it is read under its lock.
            SyncLock shortened
                Assert.Equal(lines(i), shortened(code))
                ' No short link may have been sent back to be shortened again.
                Assert.DoesNotContain(shorts(i), shortened.Values)
            End SyncLock
        Next
    End Sub

    <Fact>
    Public Sub OneTimeLinkSendsTheDialogsChoices()
        Dim acc = NewAccount()
        acc.AddFile("a.txt", New Byte() {7})
        Dim form = Open()
        SignIn(form, acc.Email, acc.Password)
        form.TreeListView1.SelectedNode = Node(form, "a.txt")
        ' The dialog asks for destruction after use and a 10-minute validity. CloseBtn1 confirms
        ' these choices.
        OnDialog(Of _OneTimeUrl)(Sub(dlg)
                                     dlg.CB_DestroyAfterUse.Checked = True
                                     dlg.Num_VaildForMin.Value = 10
                                     dlg.CloseBtn1.PerformClick()
                                 End Sub)
        form.MB_OneTimeDownloadLink.PerformClick()
        ' The wait ends when the node holds the one-time link. The status bar then shows that same
        ' link.
        PumpUntil(Function() Node(form, "a.txt")._OneTimeDownloadLink <> "")
        Dim link = form.L_status.Text
        Assert.Equal(link, Clipboard.GetText())
        Assert.Equal(New Byte() {7}, Fetch(link))
        ' The first fetch used the link up, so the second one must fail.
        Assert.ThrowsAny(Of Exception)(Function() Fetch(link))   ' destroyed after its first use
    End Sub

    <Fact>
    Public Sub CheckedListIsExportedToExcelAndToText()
        Dim acc = NewAccount()
        ' Three of the four files are checked. x,y.txt has a comma in its name, so the text export
        ' must quote it.
        Dim a = acc.AddFile("a.txt", New Byte() {1}) : acc.AddFile("b.txt", New Byte() {2, 3}) : acc.AddFile("c.txt", New Byte() {4}) : acc.AddFile("x,y.txt", New Byte() {5})
        Dim form = Open()
        SignIn(form, acc.Email, acc.Password)
        For Each n In {"a.txt", "b.txt", "x,y.txt"} : Node(form, n).Checked = True : Next
        Dim xlsx = Path.Combine(Path.GetTempPath(), $"{Guid.NewGuid():N}.xlsx"), txt = Path.ChangeExtension(xlsx, ".txt")
        ' The second export goes over the first one's file.
        For i = 1 To 2
            ' The save dialog is modal, so its answer is queued before each click.
            OnFileDialog(xlsx)
            form.ExcelToolStripMenuItem1.PerformClick()
        Next
        Using package As New OfficeOpenXml.ExcelPackage(New FileInfo(xlsx))
            Dim sheet = package.Workbook.Worksheets(1)
            ' There is one row per checked file and no header row. a.txt fills row 1 and b.txt row
            ' 2.
            Assert.Equal(3, sheet.Dimension.Rows)
            Assert.Equal(Node(form, "a.txt").FullPath, sheet.Cells(1, 1).Text)
            ' Column 5 holds a link containing the file's key, and column 7 holds the node's ID.
            Assert.Contains(a.Key, sheet.Cells(1, 5).Text)
            Assert.Equal(Node(form, "b.txt")._ID, sheet.Cells(2, 7).Text)
        End Using
        OnFileDialog(txt)
        form.TxtToolStripMenuItem1.PerformClick()
        ' Each line is split at its first comma. The quoted name gives `"x`, which shows the name
        ' was written in quotes.
        Assert.Equal({"a.txt", "b.txt", """x"}, File.ReadAllLines(txt).Select(Function(l) l.Split(","c)(0)).ToArray())
        ' A text line is the name, the size text and the created date, separated by commas.
        Assert.Equal($"b.txt,{Node(form, "b.txt")._Size_Str},{Node(form, "b.txt")._CreatedDate}", File.ReadAllLines(txt)(1))
        Assert.StartsWith("""x,y.txt"",", File.ReadAllLines(txt)(2))
    End Sub

    <Fact>
    Public Sub PublicLinksOfTheAccount()
        Dim acc = NewAccount()
        ' Only the public folder Pub may appear in the dialog's folder tree, not Priv.
        Dim pub = acc.AddFolder("Pub", "", "public") : acc.AddFolder("Priv")
        ' The 1001 public root files are one more than the 1000 rows expected on the first page,
        ' so Load more adds exactly one row.
        For i = 1 To 1001 : acc.AddFile($"p{i:0000}.txt", New Byte() {1}, "", "public") : Next
        ' in-pub.txt lives inside Pub, so it stays out of the root listing. private.txt is never
        ' listed.
        acc.AddFile("private.txt", New Byte() {1}) : acc.AddFile("in-pub.txt", New Byte() {1}, pub.Key, "public")
        Dim form = Open()
        ' Although the option is set to 5, the dialog is still expected to show 1000 rows per
        ' page.
        ReadOnlySettings.opt.LimitResults = 5
        SignIn(form, acc.Email, acc.Password)
        Dim xlsx = Path.Combine(Path.GetTempPath(), $"{Guid.NewGuid():N}.xlsx"), txt = Path.ChangeExtension(xlsx, ".txt")
        Dim folders As String() = Nothing, more As Integer, after As Integer, url As String = Nothing, folderLink As String = Nothing, pubFile As String = Nothing
        OnDialog(Of _AccountPublicLinks)(
            Sub(dlg)
                Try
                    ' The dialog loads asynchronously, so the action pumps until the first page of
                    ' 1000 rows has arrived.
                    PumpUntil(Function() dlg.DataGridView1.Rows.Count = 1000)
                    folders = dlg.VistaTreeView1.Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray()
                    dlg.B_loadMore.PerformClick()
                    PumpUntil(Function() dlg.DataGridView1.Rows.Count = 1001)
                    more = dlg.DataGridView1.Rows.Count
                    url = CStr(dlg.DataGridView1.Rows(0).Cells("Col_Url").Value)
                    ' OnCellContentClick is protected, so it is invoked by reflection. A click on
                    ' row 0's UnPublic cell makes p0001.txt private and removes its row, taking
                    ' the count from 1001 to 1000.
                    GetType(DataGridView).GetMethod("OnCellContentClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).
                        Invoke(dlg.DataGridView1, {New DataGridViewCellEventArgs(dlg.Col_UnPublic.Index, 0)})
                    PumpUntil(Function() dlg.DataGridView1.Rows.Count = 1000)
                    after = dlg.DataGridView1.Rows.Count
                    ' Pub is selected so that CopyLink puts the folder's link on the clipboard.
                    dlg.VistaTreeView1.SelectedNode = dlg.VistaTreeView1.Nodes(0).Nodes(0)
                    dlg.BCM_CopyLink.PerformClick()
                    folderLink = Clipboard.GetText()
                    ' Both exports run after p0001.txt was removed, so they hold 1000 rows
                    ' starting at p0002.txt.
                    OnFileDialog(xlsx) : dlg.B_ExportToExecl.PerformClick()
                    OnFileDialog(txt) : dlg.B_ExportToTxt.PerformClick()
                    ' A double click on Pub, which has no sub-folders, lists its files.
                    Dim r = dlg.VistaTreeView1.Nodes(0).Nodes(0).Bounds
                    For Each m In {"OnMouseDown", "OnMouseUp"}
                        ' The left-button events carry a click count of 2 and sit just inside the
                        ' node's bounds at mid-height.
                        Raise(dlg.VistaTreeView1, m, New MouseEventArgs(MouseButtons.Left, 2, r.X + 2, r.Y + r.Height \ 2, 0))
                    Next
                    ' The grid then lists only Pub's single file.
                    PumpUntil(Function() dlg.DataGridView1.Rows.Count = 1)
                    pubFile = CStr(dlg.DataGridView1.Rows(0).Cells("Col_Name").Value)
                Finally
                    dlg.Close()
                End Try
            End Sub)
        ' The click returns once the dialog's Finally has closed it.
        form.MB_ListPublicUrls.PerformClick()
        Assert.Empty(Errors)
        Assert.Equal({"Pub"}, folders)
        Assert.Equal(1001, more)
        Assert.Contains(acc.FindFile("p0001.txt").Key, url)
        Assert.Equal("private", acc.FindFile("p0001.txt").Privacy)
        Assert.Equal(1000, after)
        Assert.Contains(pub.Key, folderLink)
        Assert.Equal("in-pub.txt", pubFile)
        Using package As New OfficeOpenXml.ExcelPackage(New FileInfo(xlsx))
            Dim sheet = package.Workbook.Worksheets(1)
            ' The sheet has the name in column 1 and the link in column 2. The text lines are
            ' "name,link", and the last one is p1001.txt.
            Assert.Equal(1000, sheet.Dimension.Rows)
            Assert.Equal("p0002.txt", sheet.Cells(1, 1).Text)
            Assert.Contains(acc.FindFile("p0002.txt").Key, sheet.Cells(1, 2).Text)
        End Using
        Dim lines = File.ReadAllLines(txt)
        Assert.Equal(1000, lines.Length)
        Assert.StartsWith("p1001.txt," & Stand.BaseUrl, lines(999))
    End Sub
End Class
