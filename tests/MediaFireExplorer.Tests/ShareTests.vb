Imports System.IO
Imports System.Net.Http
Imports MediaFire_Explorer
Imports StandInServer

''' <summary>Issue 10: privacy, share/direct/one-time links, the account's public links and the exports, from the window.</summary>
Public Class ShareTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        Window.Close()
    End Sub

    Private Shared Function Node(form As MainForm, name As String) As CustomsItemNode
        Return form.GrandRoot.Nodes.Cast(Of CustomsItemNode).First(Function(n) n.Text = name)
    End Function

    Private Shared Function Fetch(url As String) As Byte()
        Using c As New HttpClient()
            Return c.GetByteArrayAsync(url).Result
        End Using
    End Function

    <Fact>
    Public Sub DirectLinkOfOneFileAndOfTheCheckedFiles()
        Dim acc = NewAccount()
        acc.AddFile("a.txt", New Byte() {1}) : acc.AddFile("b.txt", New Byte() {2}) : acc.AddFolder("D")
        Dim form = Open()
        SignIn(form, acc.Email, acc.Password)
        form.TreeListView1.SelectedNode = Node(form, "a.txt")
        form.MB_DirectLink.PerformClick()
        PumpUntil(Function() Node(form, "a.txt")._Directlink <> "")
        Assert.Equal(Node(form, "a.txt")._Directlink, form.L_status.Text)
        Assert.Equal(New Byte() {1}, Fetch(form.L_status.Text))
        Assert.Equal(form.L_status.Text, Clipboard.GetText())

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
        PumpUntil(Function() Node(form, "a.txt")._Shared)
        Assert.Equal("public", a.Privacy)
        Assert.Equal("private", b.Privacy)

        For Each n In {"b.txt", "D"} : Node(form, n).Checked = True : Next
        form.PublicAllCheckedItemsToolStripMenuItem.PerformClick()
        PumpUntil(Function() Node(form, "D")._Shared)
        Assert.Equal({"public", "public"}, {b.Privacy, d.Privacy})
        form.PrivateAllCheckedItemsToolStripMenuItem.PerformClick()
        PumpUntil(Function() Not Node(form, "D")._Shared)
        Assert.Equal({"private", "private"}, {b.Privacy, d.Privacy})
        form.MB_SetPrivate.PerformClick()
        PumpUntil(Function() Not Node(form, "a.txt")._Shared)
        Assert.Equal("private", a.Privacy)
        Assert.Equal(Drawing.Color.Black, Node(form, "a.txt").ForeColor)
    End Sub

    <Fact>
    Public Sub ShareLinksOfTheCheckedItemsAreShownAndShortened()
        Dim acc = NewAccount()
        Dim a = acc.AddFile("a.txt", New Byte() {1}), b = acc.AddFile("b.txt", New Byte() {2})
        Dim form = Open()
        SignIn(form, acc.Email, acc.Password)
        For Each n In {"a.txt", "b.txt"} : Node(form, n).Checked = True : Next
        Dim lines As String() = Nothing, title As String = Nothing
        OnDialog(Of _AddUrls)(Sub(dlg)
                                  lines = dlg.T_UrlsLines.Lines : title = dlg.L_apptitle.Text
                                  dlg.CB_Shorten.Checked = True
                                  dlg.Close()
                              End Sub)
        form.ShareAllCheckedItemsToolStripMenuItem.PerformClick()
        Assert.Equal("Public Url", title)
        Assert.Equal(2, lines.Length)
        Assert.StartsWith(Stand.BaseUrl, lines(0))
        Assert.Contains(a.Key, lines(0)) : Assert.Contains(b.Key, lines(1))
        Dim shortened = Stand.Get(Of ShortLinks)().Links
        PumpUntil(Function() shortened.ContainsValue(lines(1)))
        Assert.Contains(lines(0), shortened.Values)
    End Sub

    <Fact>
    Public Sub OneTimeLinkSendsTheDialogsChoices()
        Dim acc = NewAccount()
        acc.AddFile("a.txt", New Byte() {7})
        Dim form = Open()
        SignIn(form, acc.Email, acc.Password)
        form.TreeListView1.SelectedNode = Node(form, "a.txt")
        OnDialog(Of _OneTimeUrl)(Sub(dlg)
                                     dlg.CB_DestroyAfterUse.Checked = True
                                     dlg.Num_VaildForMin.Value = 10
                                     dlg.CloseBtn1.PerformClick()
                                 End Sub)
        form.MB_OneTimeDownloadLink.PerformClick()
        PumpUntil(Function() Node(form, "a.txt")._OneTimeDownloadLink <> "")
        Dim link = form.L_status.Text
        Assert.Equal(link, Clipboard.GetText())
        Assert.Equal(New Byte() {7}, Fetch(link))
        Assert.ThrowsAny(Of Exception)(Function() Fetch(link))   ' destroyed after its first use
    End Sub
End Class
