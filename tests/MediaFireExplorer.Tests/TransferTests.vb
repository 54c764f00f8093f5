Imports System.IO
Imports System.IO.Compression
Imports MediaFire_Explorer
Imports StandInServer

''' <summary>Uploads and downloads from the window.</summary>
Public Class TransferTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own temporary folder, and Dispose deletes it with everything
    ''' inside.
    ''' </summary>
    Private ReadOnly Local As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "mfe-" & Guid.NewGuid().ToString("N"))).FullName
    ''' <summary>
    ''' SignedIn sets acc and docs, and Stored reads them.
    ''' </summary>
    Private acc As MfAccount
    Private docs As MfFolder

    Public Sub Dispose() Implements IDisposable.Dispose
        Window.Close()
        ' The recursive delete also removes downloads, the zip and the local files.
        Directory.Delete(Local, True)
    End Sub

    ''' <summary>Writes a local file under the test's folder and returns its path.</summary>
    Private Function LocalFile(name As String, text As String) As String
        Dim p = Path.Combine(Local, name)
        ' The parent folder is created first, so a name with sub-folders can be written.
        Directory.CreateDirectory(Path.GetDirectoryName(p))
        File.WriteAllText(p, text)
        Return p
    End Function

    ''' <summary>Signs in to a new account holding the folder Docs and the file a.txt, and selects the row named.</summary>
    Private Function SignedIn(Optional selected As String = "Docs") As MainForm
        ' A new account on each call means acc.Files counts only this test's files.
        acc = NewAccount()
        docs = acc.AddFolder("Docs")
        acc.AddFile("a.txt", Text.Encoding.UTF8.GetBytes("stored bytes"))
        Dim form = Open()
        SignIn(form, acc.Email, acc.Password)
        ' The row is found by its text. Docs is the default, so uploads land in Docs.
        form.TreeListView1.SelectedNode = form.GrandRoot.Nodes.Cast(Of CustomsItemNode).First(Function(n) n.Text = selected)
        Return form
    End Function

    ''' <summary>The text of the stored file of that name in that folder, Nothing when there is none.</summary>
    Private Function Stored(name As String, folder As MfFolder) As String
        ' Matching both name and folder key ignores a file of the same name elsewhere.
        ' FirstOrDefault yields Nothing instead of throwing.
        Dim f = acc.Files.FirstOrDefault(Function(x) x.Name = name AndAlso x.FolderKey = folder.Key)
        Return If(f Is Nothing, Nothing, Text.Encoding.UTF8.GetString(f.Data))
    End Function

    ''' <summary>From now on notes the row of each progress report shown.</summary>
    Private Function Reports(form As MainForm) As List(Of String)
        Dim seen As New List(Of String)
        ' These handlers stay attached for the form's lifetime, so the list keeps growing across
        ' later transfers.
        AddHandler form.lbl_UploadStatus.TextChanged, Sub() seen.Add("upload")
        AddHandler form.lbl_DownloadStatus.TextChanged, Sub() seen.Add("download")
        Return seen
    End Function

    <Fact>
    Public Sub UploadsFilesAndAFolderIntoTheSelectedFolder()
        Dim form = SignedIn()
        ' An answer with no paths cancels the dialog, so only a.txt may be stored.
        OnFileDialog()
        form.MB_UploadFile.PerformClick()
        Pump(300)
        Assert.Single(acc.Files)

        Dim seen = Reports(form), storedWhenHidden = 0
        ' This records the stored-file count at the moment the upload panel hides.
        AddHandler form.P_Up_Progress.VisibleChanged, Sub() If Not form.P_Up_Progress.Visible Then storedWhenHidden = acc.Files.Count
        OnFileDialog(LocalFile("b.txt", "bravo"), LocalFile("c.txt", "charlie"))
        form.MB_UploadFile.PerformClick()
        ' The wait ends when a, b and c are stored, the panel is hidden and at least one report
        ' has been seen.
        PumpUntil(Function() acc.Files.Count = 3 AndAlso Not form.P_Up_Progress.Visible AndAlso seen.Count > 0)
        Assert.Equal({"upload"}, seen.Distinct())  ' every file's progress in the upload row,
        Assert.Equal(3, storedWhenHidden)          ' shown till the whole transfer has ended
        Assert.Equal("bravo", Stored("b.txt", docs))
        Assert.Equal("charlie", Stored("c.txt", docs))

        ' Pack holds d.txt, plus Inner holding e.txt.
        LocalFile("Pack\d.txt", "delta") : LocalFile("Pack\Inner\e.txt", "echo")
        OnFileDialog(Path.Combine(Local, "Pack"))
        form.MB_UploadFolder.PerformClick()
        ' This is the Docs row. Its children must become Pack, b.txt and c.txt, in that order.
        Dim docsRow = form.TreeListView1.SelectedNode
        PumpUntil(Function() acc.Files.Count = 5 AndAlso docsRow.Nodes.Cast(Of CustomsItemNode).Select(Function(n) n.Text).SequenceEqual({"Pack", "b.txt", "c.txt"}))
        Dim pack = acc.FindFolder("Pack"), inner = acc.FindFolder("Inner")
        ' Pack must sit under Docs and Inner under Pack, keeping the local layout.
        Assert.Equal({docs.Key, pack.Key}, {pack.ParentKey, inner.ParentKey})
        Assert.Equal({"delta", "echo"}, {Stored("d.txt", pack), Stored("e.txt", inner)})
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub DroppedFilesUploadOnlyWithTheOptionOn()
        Dim form = SignedIn()
        Dim f = LocalFile("b.txt", "bravo")
        ReadOnlySettings.opt.UploadingFilesByDragDrop = False
        ' With the option off, the drop stores nothing.
        DropFiles(form.TreeListView1, f)
        Pump(300)
        Assert.Single(acc.Files)
        ReadOnlySettings.opt.UploadingFilesByDragDrop = True
        DropFiles(form.TreeListView1, f)
        PumpUntil(Function() Stored("b.txt", docs) = "bravo")
    End Sub

    <Fact>
    Public Sub CancelButtonsStopTheTransfers()
        ' a.txt is selected so that Download has a file to act on.
        Dim form = SignedIn("a.txt")
        ' The stand-in waits while its store is held, so each transfer is cancelled before its bytes move.
        SyncLock MfAccount.Gate
            OnFileDialog(Local)
            form.MB_Download.PerformClick()
            form.B_cancelDownlod.PerformClick()
            form.TreeListView1.SelectedNode = form.GrandRoot.Nodes.Cast(Of CustomsItemNode).First(Function(n) n.Text = "Docs")
            OnFileDialog(LocalFile("b.txt", "bravo"))
            form.MB_UploadFile.PerformClick()
            form.B_cancelUpload.PerformClick()
        End SyncLock
        ' After the lock is left, the wait ends when both progress panels have hidden.
        PumpUntil(Function() Not form.P_Up_Progress.Visible AndAlso Not form.P_Down_Progress.Visible)
        Pump(300)
        ' Only a.txt is still stored, and nothing was downloaded.
        Assert.Single(acc.Files)
        Assert.False(File.Exists(Path.Combine(Local, "a.txt")))
    End Sub

    <Fact>
    Public Sub DownloadWritesTheStoredBytesInTheChosenFolder()
        Dim form = SignedIn("a.txt")
        Dim saved = Path.Combine(Local, "a.txt")
        ' The folder dialog is cancelled, so nothing may be written.
        OnFileDialog()
        form.MB_Download.PerformClick()
        Pump(300)
        Assert.False(File.Exists(saved))
        Dim seen = Reports(form)
        OnFileDialog(Local)
        form.MB_Download.PerformClick()
        PumpUntil(Function() Not form.P_Down_Progress.Visible AndAlso seen.Count > 0)
        Assert.Equal({"download"}, seen.Distinct())
        ' The saved file must equal the stored bytes.
        Assert.Equal(acc.FindFile("a.txt").Data, File.ReadAllBytes(saved))
    End Sub

    <Fact>
    Public Sub BasketUploadsIntoItsDestinationAndKeepsUnfinishedFiles()
        Dim form = SignedIn()
        Dim b = LocalFile("b.txt", "bravo"), c = LocalFile("c.txt", "charlie")
        form.B_UploadBasket.PerformClick()
        ' The basket is the program's default instance, read again after it reopens.
        Dim basket = Global.MediaFire_Explorer.My.MyProject.Forms._UploadBasket
        ' The destination is chosen through the _Folders dialog: Docs, under the tree's root node.
        OnDialog(Of _Folders)(Sub(d)
                                  d.VistaTreeView1.SelectedNode = d.VistaTreeView1.Nodes(0).Nodes.Cast(Of TreeNode).First(Function(n) n.Text = "Docs")
                                  d.B_browseFolders.PerformClick()
                              End Sub)
        basket.B_SetDesFoldr.PerformClick()
        DropFiles(basket, Local)                       ' a folder is no file: nothing is queued
        Assert.Equal(0, basket.FlowLayoutPanel1.Controls.Count)
        Assert.True(basket.FlowLayoutPanel1.AllowDrop)  ' the list fills the basket: files are dropped on it
        DropFiles(basket.FlowLayoutPanel1, b)
        ' Once b.txt is stored, the basket's list must be empty.
        PumpUntil(Function() Stored("b.txt", docs) = "bravo" AndAlso basket.FlowLayoutPanel1.Controls.Count = 0)

        SyncLock MfAccount.Gate                        ' cleared before it is sent: the stand-in waits meanwhile
            ' The drop and the clear both happen while Gate is held, so the upload cannot finish
            ' first.
            DropFiles(basket, c)
            basket.B_clearBasket.PerformClick()
        End SyncLock
        Pump(300)
        ' c.txt was cleared before it was sent, so it never reaches Docs.
        Assert.Null(Stored("c.txt", docs))
        basket.Button_close.PerformClick()             ' closed with its own button, one click opens it again
        form.B_UploadBasket.PerformClick()
        basket = Global.MediaFire_Explorer.My.MyProject.Forms._UploadBasket
        Assert.True(basket.Visible)

        SyncLock MfAccount.Gate                        ' still queued when the basket closes
            DropFiles(basket, c)
            ' Clicking the basket button while the basket is open closes it, with c still queued.
            form.B_UploadBasket.PerformClick()
        End SyncLock
        ' The unfinished file's path is kept in the options. With one file left, the value equals
        ' c's path.
        Assert.Equal(c, ReadOnlySettings.opt.UploadBasketFilesNotFinishedYet)
        Pump(300)
        Assert.Null(Stored("c.txt", docs))
        ' Reopening the basket sends the kept file.
        form.B_UploadBasket.PerformClick()
        PumpUntil(Function() Stored("c.txt", docs) = "charlie")
        Assert.Empty(Messages)
    End Sub

    ''' <summary>A zip holding one.txt, sub/two.txt and three.txt.</summary>
    Private Function MakeZip() As String
        Dim p = Path.Combine(Local, "pack.zip")
        Using z = ZipFile.Open(p, ZipArchiveMode.Create)
            ' This is an explicit directory entry for sub.
            z.CreateEntry("sub/")
            For Each e In {"one.txt", "sub/two.txt", "three.txt"}
                Using w As New StreamWriter(z.CreateEntry(e).Open()) : w.Write("text of " & e) : End Using
            Next
        End Using
        Return p
    End Function

    ''' <summary>The archive's tree under its Home root, as "name[children]".</summary>
    Private Shared Function Shape(n As WinControls.ListView.TreeListNode) As String
        ' Leaves show only their text. Home with children sub (holding two.txt), one.txt and
        ' three.txt gives "Home[sub[two.txt],one.txt,three.txt]".
        Return n.Text & If(n.Nodes.Count = 0, "", "[" & String.Join(",", n.Nodes.Cast(Of WinControls.ListView.TreeListNode).Select(AddressOf Shape)) & "]")
    End Function

    <Fact>
    Public Sub UploadsTheCheckedEntriesOfAnArchive()
        Dim form = SignedIn()
        Dim zip = MakeZip()
        OnDialog(Of _AddCompressedFile)(Sub(d)
                                            ' A cancelled file dialog must leave the tree empty.
                                            OnFileDialog()
                                            d.B_ViewArchiveFile.PerformButtonClick()
                                            Assert.Equal(0, d.TreeListView1.Nodes.Count)
                                            OnFileDialog(zip)
                                            d.B_ViewArchiveFile.PerformButtonClick()
                                            Dim home = d.TreeListView1.Nodes(0)
                                            Assert.Equal("Home[sub[two.txt],one.txt,three.txt]", Shape(home))
                                            ' Nodes(1) is one.txt and Nodes(0).Nodes(0) is
                                            ' sub/two.txt, as the shape above shows. three.txt
                                            ' stays unchecked.
                                            home.Nodes(1).Checked = True
                                            home.Nodes(0).Nodes(0).Checked = True
                                            d.B_GetAllChecked.PerformClick()
                                        End Sub)
        form.MB_UploadCompressedFile.PerformClick()
        PumpUntil(Function() acc.Files.Count = 3)
        ' two.txt is stored directly in Docs, with no sub folder.
        Assert.Equal({"text of one.txt", "text of sub/two.txt"}, {Stored("one.txt", docs), Stored("two.txt", docs)})
    End Sub

    <Fact>
    Public Sub AnArchiveDroppedOnTheDialogListsItsEntries()
        Dim form = SignedIn()
        Dim zip = MakeZip()
        Dim shown As String = Nothing
        OnDialog(Of _AddCompressedFile)(Sub(d)
                                            ' DropFiles raises DragOver and then DragDrop on the
                                            ' tree. The dialog closes without uploading anything.
                                            DropFiles(d.TreeListView1, zip)
                                            shown = Shape(d.TreeListView1.Nodes(0))
                                            d.Close()
                                        End Sub)
        form.MB_UploadCompressedFile.PerformClick()
        ' shown is set before the click returns, because the dialog is modal.
        Assert.Equal("Home[sub[two.txt],one.txt,three.txt]", shown)
    End Sub
End Class
