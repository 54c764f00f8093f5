Imports System.IO
Imports System.Reflection
Imports LiteDB
Imports MediaFire_Explorer
Imports MediafireSDK.Utilitiez
Imports StandInServer

''' <summary>Account summary, recycle bin, search, activity log, options, about and the window's buttons.</summary>
Public Class ScreensTests
    Implements IDisposable

    ''' <summary>
    ''' The window is closed first, and then the options are reset in memory and written back.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Window.Close()
        ' The options test saves its choices; the next tests start from the default options row.
        ReadOnlySettings.opt = New OptionsTable
        ' Upsert writes the default options over the stored row, or adds the row when none is
        ' stored, in the Settings database under the startup path.
        Using db As New LiteDatabase(Application.StartupPath & "\Settings\mediafireDB.db")
            db.GetCollection(Of OptionsTable)("Options").Upsert(ReadOnlySettings.opt)
        End Using
    End Sub

    ''' <summary>A control of a dialog by its name (the dialogs keep most of theirs Private).</summary>
    Private Shared Function Ctl(Of T As Control)(f As Control, name As String) As T
        ' Find searches all nested controls by name, and First throws when none has it, so a
        ' renamed control fails the test at once.
        Return CType(f.Controls.Find(name, True).First(), T)
    End Function

    ''' <summary>Raises a protected On... event method, as the user's action would.</summary>
    Private Shared Sub Raise(target As Object, method As String, e As EventArgs)
        ' The method is looked up by its exact parameter type, taken from e, so e must be of the
        ' type that the On... method declares.
        target.GetType().GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, {e.GetType()}, Nothing).Invoke(target, {e})
    End Sub

    ''' <summary>
    ''' Acts on the next dialog of type T and closes it whatever happens; the test fails with the action's error.
    ''' The action waits for a later turn of the dialog's loop: a Load that pumps messages (_About) may show the dialog first.
    ''' </summary>
    Private Shared Sub InDialog(Of T As Form)(act As Action(Of T))
        OnDialog(Of T)(Sub(d)
                           ' The timer fires once, because it disposes itself on its first tick,
                           ' 100 ms after the dialog's handler ran.
                           Dim later As New Windows.Forms.Timer With {.Interval = 100}
                           AddHandler later.Tick, Sub()
                                                      later.Dispose()
                                                      Try
                                                          act(d)
                                                      Catch ex As Exception
                                                          ' An exception here would otherwise be lost inside
                                                          ' the dialog's loop, so it is stored and then
                                                          ' rethrown by Done after the dialog has closed.
                                                          Errors.Add(ex)
                                                      Finally
                                                          ' The dialog is closed only if the action left it
                                                          ' open without a result, so a dialog that was
                                                          ' already closed or given a DialogResult is left
                                                          ' alone.
                                                          If d.Visible AndAlso d.DialogResult = DialogResult.None Then d.Close()
                                                      End Try
                                                  End Sub
                           later.Start()
                       End Sub)
    End Sub

    Private Shared Sub Done()
        ' Done rethrows the first stored error as the inner exception of a new one.
        If Errors.Count > 0 Then Throw New Exception("Error in a dialog", Errors(0))
    End Sub

    Private Shared Function Rows(grid As DataGridView, col As Integer) As String()
        ' Each row's value in the column is returned as a string, and a cell with no value gives
        ' Nothing.
        Return grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(col).Value)).ToArray()
    End Function

    <Fact>
    Public Sub AccountSummaryShowsTheAccountFigures()
        Dim acc = NewAccount()
        ' 1L << 30 is 1,073,741,824 bytes, or 1 GB, and it appears both as the bonus figure and in
        ' the bar's total.
        acc.StorageBonus = 1L << 30
        acc.AddFile("a.txt", New Byte() {1, 2, 3}, acc.AddFolder("Docs").Key)
        Dim form = Open()
        SignIn(form, acc.Email, acc.Password)
        Dim texts As String() = Nothing, bar As String = Nothing
        InDialog(Of _AccountSummary)(Sub(d)
                                         Dim list = d.ListViewEmbeddedControls1
                                         ' The test waits until the tenth entry, the last one it
                                         ' reads, has been filled in.
                                         PumpUntil(Function() list.Items(9).SubItems(1).Text <> "")
                                         texts = list.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text).ToArray()
                                         bar = list.Controls.OfType(Of DeQmaTechThemeBase.ProgressBar.SegmentProgressBar).First().ToolTip
                                         d.Close()
                                     End Sub)
        ' PerformClick returns only after the dialog closes, so Done is where an error in the
        ' action fails the test.
        form.L_UsageResult.PerformClick() : Done()
        ' Entries 0 to 2 hold the first name, last name and email. Entries 7 to 9 hold two counts
        ' of 1 and the bonus in bytes.
        Assert.Equal({"Test", "User", acc.Email}, texts.Take(3).ToArray())
        Assert.Equal({"1", "1", CStr(1L << 30)}, texts.Skip(7).ToArray())
        ' The bar's total is the limit (11 GB here) plus the bonus, added as numbers.
        Assert.Equal("3 Bytes / 12 GB", bar)
        ' With an expired session the summary shows the service's message.
        MediafireSDK.Basic.authToken = "expired"
        ' This action only waits for the message, and InDialog closes the dialog afterwards.
        InDialog(Of _AccountSummary)(Sub(d) PumpUntil(Function() Messages.Count > 0))
        form.L_UsageResult.PerformClick() : Done()
        Assert.Contains("expired", Assert.Single(Messages))
    End Sub

    <Fact>
    Public Sub RecycleBinListsLoadsMoreDeletesAndEmpties()
        Dim acc = NewAccount()
        ' 101 trashed files, f000 to f100, make the bin span two pages of 100.
        For i = 0 To 100
            acc.AddFile($"f{i:000}.txt", New Byte() {1}).Trashed = True
        Next
        acc.AddFolder("Old").Trashed = True
        acc.AddFile("keep.txt", New Byte() {1})
        Dim form = Open()
        SignIn(form, acc.Email, acc.Password)
        InDialog(Of _RecycleBin)(Sub(d)
                                     Dim grid = Ctl(Of DataGridView)(d, "DataGridView1"), more = Ctl(Of Button)(d, "B_loadMore")
                                     ' The first page holds 100 rows. Load More replaces them with
                                     ' the one remaining file, f100.txt, and then turns off.
                                     PumpUntil(Function() grid.Rows.Count = 100)
                                     Assert.True(more.Enabled)
                                     more.PerformClick()
                                     PumpUntil(Function() grid.Rows.Count = 1)
                                     Assert.Equal({"f100.txt"}, Rows(grid, 0))
                                     Assert.False(more.Enabled)
                                     ' Clicking the permanent-delete cell of row 0 removes
                                     ' f100.txt from the account entirely, not just from the
                                     ' trash.
                                     Raise(grid, "OnCellContentClick", New DataGridViewCellEventArgs(grid.Columns("Col_PermanentlyDelete").Index, 0))
                                     PumpUntil(Function() acc.FindFile("f100.txt") Is Nothing)
                                     ' The toggle switches the grid from files to folders, and
                                     ' column 2 reads Folder for the one trashed folder, Old.
                                     Raise(Ctl(Of Control)(d, "Toggle_FileFolder"), "OnClick", EventArgs.Empty)
                                     PumpUntil(Function() grid.Rows.Count = 1 AndAlso CStr(grid.Rows(0).Cells(2).Value) = "Folder")
                                     Assert.Equal({"Old"}, Rows(grid, 0))
                                     ' Emptying the bin closes the dialog with OK and removes
                                     ' every trashed item, so only keep.txt is left and Old is
                                     ' gone.
                                     Ctl(Of Button)(d, "B_emptyRecyclebin").PerformClick()
                                     PumpUntil(Function() d.DialogResult = DialogResult.OK)
                                 End Sub)
        form.TSB_RecycleBin.PerformClick() : Done()
        Assert.Equal({"keep.txt"}, acc.Files.Select(Function(f) f.Name).ToArray())
        Assert.Null(acc.FindFolder("Old"))
    End Sub

    <Fact>
    Public Sub SearchFindsTheAccountsFilesAndRejectsAShortKeyword()
        Dim acc = NewAccount()
        Dim rep = acc.AddFolder("Reports")
        acc.AddFile("report-a.png", New Byte() {1}, rep.Key)
        acc.AddFile("report-b.png", New Byte() {1})
        acc.AddFile("report-c.txt", New Byte() {1})
        Dim form = Open()
        SignIn(form, acc.Email, acc.Password)
        ' Enter: images only, one result a page, the second page.
        form.T_SearchKeyword.Text = "REPORT"
        form.CBox_type.SelectedIndex = FilesFilterEnum.image
        form.Num_ResultsLimit.Value = 1
        form.Num_StartPage.Value = 2
        Raise(form.T_SearchKeyword, "OnKeyDown", New KeyEventArgs(Keys.Enter))
        ' The search replaces the root row with its results, so the wait ends when the first row
        ' is no longer GrandRoot. Pump(200) gives any further rows time to arrive before they are
        ' read.
        PumpUntil(Function() form.TreeListView1.Nodes.Count > 0 AndAlso form.TreeListView1.Nodes(0) IsNot form.GrandRoot)
        Pump(200)
        Assert.Equal({"report-b.png"}, form.TreeListView1.Nodes.Cast(Of CustomsItemNode).Select(Function(n) n.Text).ToArray())
        ' The button, with a keyword shorter than the service accepts.
        form.T_SearchKeyword.Text = "re"
        form.T_SearchKeyword.PerformButtonClick()
        PumpUntil(Function() Messages.Count > 0)
        ' The short keyword shows the message and leaves the tree empty.
        Assert.Contains("at least 3 characters", Messages(0))
        Assert.Equal(0, form.TreeListView1.Nodes.Count)
        ' Refresh puts the account's root back in the tree and lists it.
        acc.AddFile("new.txt", New Byte() {1})
        form.TSB_refresh.PerformClick()
        ' The four rows are Reports, report-b.png, report-c.txt and new.txt, and GrandRoot is then
        ' the tree's only top row.
        PumpUntil(Function() form.GrandRoot.Nodes.Count = 4)
        Assert.Same(form.GrandRoot, Assert.Single(form.TreeListView1.Nodes))
    End Sub

    <Fact>
    Public Sub ActivityLogListsSortsAndFiltersTheEntries()
        Dim form = Open()
        ' Dropping the collection leaves only the three entries logged below.
        Using db As New LiteDatabase(Application.StartupPath & "\Settings\Log.db")
            db.DropCollection("Logs")
        End Using
        FuncCore.Logging(LoggingTable.LoggingEnum.Rename, "b.txt")
        FuncCore.Logging(LoggingTable.LoggingEnum.Share, "a.txt")
        FuncCore.Logging(LoggingTable.LoggingEnum.Rename, "c.txt")
        Dim listed, sorted, filtered As String()
        InDialog(Of _Logging)(Sub(d)
                                  ' Column 2 holds each entry's text, and the grid first lists the
                                  ' entries in the order they were logged.
                                  listed = Rows(d.DataGridView1, 2)
                                  ' Sorting by description from Z to A gives c, b, a. The Rename
                                  ' filter then lists b.txt and c.txt in the logged order, not in
                                  ' the sorted one.
                                  d.CmB_SortBy.SelectedIndex = FuncCore.SortBYEnum.Description
                                  d.CmB_SortAZ.SelectedIndex = FuncCore.SortAZEnum.ZtoA
                                  d.TSB_Sort.PerformClick()
                                  sorted = Rows(d.DataGridView1, 2)
                                  d.CmB_Filter.SelectedIndex = LoggingTable.LoggingEnum.Rename
                                  filtered = Rows(d.DataGridView1, 2)
                                  d.Close()
                              End Sub)
        form.TSB_Log.PerformClick() : Done()
        Assert.Equal({"b.txt", "a.txt", "c.txt"}, listed)
        Assert.Equal({"c.txt", "b.txt", "a.txt"}, sorted)
        Assert.Equal({"b.txt", "c.txt"}, filtered)
    End Sub

    <Fact>
    Public Sub OptionsAreKeptAndUsedAndUploadMagnetSignsIn()
        Dim acc = NewAccount()
        ' With 101 files and the limit set to 100 below, the root's listing stops one short and
        ' leaves Load More on.
        For i = 0 To 100
            acc.AddFile($"f{i:000}.txt", New Byte() {1})
        Next
        ' A new Upload Magnet user with a unique address, whose key the login is expected to fill
        ' in.
        Dim um = Stand.Get(Of UploadMagnetService)().AddUser($"um{Guid.NewGuid():N}@example.com", "um-pass")
        Dim form = Open()
        SignIn(form, acc.Email, acc.Password)
        InDialog(Of _opations)(Sub(d)
                                   d.T_DownloadingUploadingTimeout.Text = "7"
                                   d.Num_LimitResults.Value = 100
                                   d.CB_UploadingFilesByDragDrop.Checked = True
                                   d.T_IDMoutput.Text = "/tmp/idm"
                                   d.T_UploadMagnet_user.Text = um.Email
                                   d.T_UploadMagnet_pass.Text = "um-pass"
                                   ' The tab holding the Upload Magnet fields is selected before
                                   ' its login button is clicked.
                                   d.TabControl1.SelectedTab = d.TabPage4
                                   d.B_UploadMagnet_login.PerformClick()
                                   ' The wait ends when the login sets the dialog's result to OK,
                                   ' and the key field then shows the user's key.
                                   PumpUntil(Function() d.DialogResult = DialogResult.OK)
                                   Assert.Equal(um.ApiKey, d.T_UploadMagnet_apikey.Text)
                               End Sub)
        form.TSB_Opations.PerformClick() : Done()
        ' The login linked the MediaFire account and kept the key in the logins store.
        Assert.Equal(acc.Email, um.HostLogins(DorsaRa.UPMutilities.FileShareServiceEnum.mediafire).Email)
        Assert.Equal(um.ApiKey, ReadOnlySettings.CLoginAPI.Select.Single.UploadMagnet(CloudsLoginAPI.Enums.SingleWith.Selected, "Selected").ApiKey)
        ' Drag-and-drop upload takes the tree's drag away; the results limit pages the next listing.
        Assert.False(form.TreeListView1.AllowDefaultDragDrop)
        ' This selects the root and raises a double click on the tree to list it again, now with
        ' 100 results a page.
        form.GrandRoot.Selected = True
        Raise(form.TreeListView1, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0))
        PumpUntil(Function() form.GrandRoot.Nodes.Count = 100)
        Assert.True(form.B_LoadMore.Enabled)
        ' B_close disposes the window. The saved options row, ID 1, holds the values that were
        ' typed in the dialog.
        form.B_close.PerformClick()
        Pump()
        Assert.True(form.IsDisposed)
        Using db As New LiteDatabase(Application.StartupPath & "\Settings\mediafireDB.db")
            Dim saved = db.GetCollection(Of OptionsTable)("Options").FindById(1)
            Assert.Equal({7, 100}, {saved.DownloadingUploadingTimeout, saved.LimitResults})
            Assert.True(saved.UploadingFilesByDragDrop)
            Assert.Equal("/tmp/idm", saved.IDMoutput)
        End Using
    End Sub

    <Fact>
    Public Sub AboutShowsTheVersionAndDownloadsANewerRelease()
        ' The asset is 200,000 bytes, compared byte for byte with the downloaded file.
        Dim asset = Enumerable.Range(0, 200000).Select(Function(i) CByte(i Mod 251)).ToArray()
        Stand.Get(Of GitHubService)().SetRelease("sampleuser", "MediaFire-Explorer", "v99.0.0.0", "MFE-99.zip", asset)
        Dim target = Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, "MFE-99.zip")
        ' Deleting any earlier download means File.Exists below can only be true through this
        ' test's download.
        File.Delete(target)
        Dim form = Open()
        Dim version As String = Nothing
        InDialog(Of _About)(Sub(d)
                                version = d.L_CureentVersion.Text
                                ' The label's Tag is set once the latest release has been looked
                                ' up, so the link is clicked only after that.
                                PumpUntil(Function() d.L_GetLatestVersion.Tag IsNot Nothing)
                                Raise(d.L_GetLatestVersion, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(d.L_GetLatestVersion.Links(0)))
                                ' The wait lasts until the file is written at full length and the
                                ' progress bar reaches 100.
                                PumpUntil(Function() File.Exists(target) AndAlso New FileInfo(target).Length = asset.Length AndAlso d.GoogleMDProgressBar1.Value = 100)
                                d.Close()
                            End Sub)
        form.B_About.PerformClick() : Done()
        ' The version label begins with "V" followed by the assembly's version string.
        Assert.StartsWith("V" & GetType(MainForm).Assembly.GetName().Version.ToString(), version)
        Assert.Equal(asset, File.ReadAllBytes(target))
    End Sub
End Class
