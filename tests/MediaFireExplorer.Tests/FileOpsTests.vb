Imports System.IO
Imports System.Reflection
Imports MediaFire_Explorer
Imports StandInServer
Imports WinControls.ListView

''' <summary>Create, rename, trash, copy, move, update and check items from the window.</summary>
Public Class FileOpsTests
    Implements IDisposable

    ''' <summary>
    ''' Field initialisers run before the constructor body, so Acc and Docs already exist when New
    ''' adds the other items.
    ''' </summary>
    Private ReadOnly Acc As MfAccount = NewAccount()
    Private ReadOnly Docs As MfFolder = Acc.AddFolder("Docs")
    ''' <summary>
    ''' Six hex characters from a new GUID make the names and the temp folder of each test differ
    ''' from those of earlier runs.
    ''' </summary>
    Private ReadOnly Tag As String = Guid.NewGuid().ToString("N").Substring(0, 6)
    Private ReadOnly Form As MainForm

    ''' <summary>
    ''' Each test starts signed in, with Docs, Sub and a.txt in the root and inner.txt inside Docs.
    ''' </summary>
    Public Sub New()
        Acc.AddFolder("Sub")
        Acc.AddFile("a.txt", New Byte() {1, 2, 3})
        Acc.AddFile("inner.txt", New Byte() {4}, Docs.Key)
        Form = Open()
        SignIn(Form, Acc.Email, Acc.Password)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Window.Close()
    End Sub

    <Fact>
    Public Sub CreatesAFolderInTheSelectedFolderAndRefusesAnEmptyName()
        SelectNode("Docs")
        OnDialog(Of _CreateNewFolder)(Sub(d) TypeAndClick(d.T_NewFolderName, "New" & Tag, d.Button1))
        Form.MB_CreateNewFolder.PerformClick()
        ' The test waits on the tree and then checks the account: the new folder's parent is Docs,
        ' the folder that was selected.
        PumpUntil(Function() Child(Row("Docs"), "New" & Tag) IsNot Nothing)
        Assert.Equal(Docs.Key, Acc.FindFolder("New" & Tag).ParentKey)
        Assert.True(LogShows("New" & Tag))

        ' An empty name shows a message and creates nothing, so the account keeps three folders:
        ' Docs, Sub and the one just made.
        OnDialog(Of _CreateNewFolder)(Sub(d) TypeAndClick(d.T_NewFolderName, "", d.Button1))
        Form.MB_CreateNewFolder.PerformClick()
        PumpUntil(Function() Messages.Count > 0)
        Assert.Contains("folder name is missing", Messages(0))
        Assert.Equal(3, Acc.Folders.Count)
    End Sub

    <Fact>
    Public Sub RenamesAFileAndIgnoresAnEmptyName()
        SelectNode("a.txt")
        OnDialog(Of _Rename)(Sub(d) TypeAndClick(d.T_FileName, "b" & Tag, d.B_OK))
        Form.MB_Rename.PerformClick()
        ' The typed name has no extension, yet the file ends up as "b" & Tag & ".txt", so the
        ' rename keeps the .txt extension. The Pump that follows lets the tree catch up before it
        ' is read.
        PumpUntil(Function() Acc.FindFile("b" & Tag & ".txt") IsNot Nothing)
        Pump()
        Assert.NotNull(Child(Form.GrandRoot, "b" & Tag & ".txt"))
        Assert.True(LogShows("b" & Tag & ".txt"))

        ' An empty name leaves the file as it was and shows no message. Pump(300) gives any change
        ' the time it would need to appear.
        OnDialog(Of _Rename)(Sub(d) TypeAndClick(d.T_FileName, "", d.B_OK))
        Form.MB_Rename.PerformClick()
        Pump(300)
        Assert.NotNull(Acc.FindFile("b" & Tag & ".txt"))
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub TrashesTheSelectedItemAndTheCheckedItemsAfterTheConfirmation()
        ' Answer is the reply to the confirmation: No leaves the file in place and Yes moves it to
        ' the trash.
        Answer = DialogResult.No
        SelectNode("a.txt")
        Form.MB_Delete.PerformClick()
        Pump(200)
        Assert.False(Acc.FindFile("a.txt").Trashed)

        Answer = DialogResult.Yes
        Form.MB_Delete.PerformClick()
        PumpUntil(Function() Child(Form.GrandRoot, "a.txt") Is Nothing)
        Assert.True(Acc.FindFile("a.txt").Trashed)
        Assert.True(LogShows("<a.txt> Deleted"))

        ' With Answer still Yes, deleting the checked items trashes both folders and leaves the
        ' root with no rows.
        Row("Docs").Checked = True : Row("Sub").Checked = True
        Form.DeleteAllCheckedItems.PerformClick()
        PumpUntil(Function() Form.GrandRoot.Nodes.Count = 0)
        Assert.True(Docs.Trashed AndAlso Acc.FindFolder("Sub").Trashed)
    End Sub

    <Fact>
    Public Sub CopiesAndMovesTheSelectedItemToTheFolderChosenInFolders()
        SelectNode("a.txt")
        ChooseFolder("Docs")
        Form.MB_Copy.PerformClick()
        ' The copy is a new file in Docs. The original keeps its empty folder key, so it stays in
        ' the root.
        PumpUntil(Function() Copies("a.txt").Any(Function(f) f.FolderKey = Docs.Key))
        Assert.Equal("", Acc.FindFile("a.txt").FolderKey)
        ' Finding the Sub row again shows that the root listing is back once the copy is done.
        PumpUntil(Function() Form.L_status.Text = "<a.txt> Copy done" AndAlso Row("Sub") IsNot Nothing)

        SelectNode("Sub")
        ChooseFolder("Docs")
        Form.MB_Move.PerformClick()
        PumpUntil(Function() Acc.FindFolder("Sub").ParentKey = Docs.Key)
        ' After the move the root lists Docs but no longer lists Sub.
        PumpUntil(Function() Row("Sub") Is Nothing AndAlso Row("Docs") IsNot Nothing)
        Assert.True(LogShows("<Sub> Move"))
    End Sub

    <Fact>
    Public Sub CopiesAndMovesTheCheckedItems()
        Row("a.txt").Checked = True
        ChooseFolder("Docs")
        Form.CopyAllCheckedItems.PerformClick()
        ' Two files with the name mean the original plus the copy, and the checks are cleared once
        ' the copy is done.
        PumpUntil(Function() Copies("a.txt").Count = 2)
        PumpUntil(Function() Form.TreeListView1.CheckedItems.Count = 0 AndAlso Row("Sub") IsNot Nothing)

        Row("Sub").Checked = True
        ChooseFolder("Docs")
        Form.MoveAllCheckedItems.PerformClick()
        PumpUntil(Function() Acc.FindFolder("Sub").ParentKey = Docs.Key)
        PumpUntil(Function() Row("Sub") Is Nothing AndAlso Row("Docs") IsNot Nothing)
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub DraggingOntoAFolderCopiesOrMovesAfterTheMenu()
        ' This lets the tree take drags of its own rows, which DropOn relies on.
        Form.TreeListView1.AllowDefaultDragDrop = True
        DropOn({Row("a.txt")}, Row("Docs"), "Copy")
        PumpUntil(Function() Child(Row("Docs"), "a.txt") IsNot Nothing)
        Assert.Equal(2, Copies("a.txt").Count)

        ' The move asks for a confirmation, answered Yes, and its message names both folders.
        Answer = DialogResult.Yes
        DropOn({Row("Sub")}, Row("Docs"), "Move")
        PumpUntil(Function() Acc.FindFolder("Sub").ParentKey = Docs.Key)
        Assert.Contains("moving [Sub] to [Docs]", Messages.Last())
    End Sub

    <Fact>
    Public Sub UpdatesAFilesContentFromALocalFileAndLeavesAFolder()
        ' The local file is written into a folder named by Tag under the temp path.
        Dim local = Path.Combine(Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Tag)).FullName, "upd.bin")
        File.WriteAllBytes(local, New Byte() {9, 8, 7, 6})
        SelectNode("a.txt")
        ' The next file dialog returns the local path, and Update then replaces a.txt's content
        ' with its four bytes.
        OnFileDialog(local)
        Form.MB_Update.PerformClick()
        PumpUntil(Function() Acc.FindFile("a.txt").Data.Length = 4)
        Assert.Equal(New Byte() {9, 8, 7, 6}, Acc.FindFile("a.txt").Data)

        ' On a folder row the test checks only that Docs is not trashed after Pump(200).
        SelectNode("Docs")
        Form.MB_Update.PerformClick()
        Pump(200)
        Assert.False(Docs.Trashed)
    End Sub

    <Fact>
    Public Sub ChecksWhetherAFileOrFolderOfThatNameIsInTheSelectedFolder()
        ' The local folder is named Docs so that the folder check below matches the account folder
        ' of that name.
        Dim dir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Tag, "Docs")).FullName
        File.WriteAllBytes(Path.Combine(dir, "inner.txt"), New Byte() {0})
        File.WriteAllBytes(Path.Combine(dir, "missing.txt"), New Byte() {0})
        File.WriteAllBytes(Path.Combine(dir, "a.txt"), New Byte() {0})
        SelectNode("Docs")
        ' With Docs selected, the check looks for the chosen local file's name inside Docs, where
        ' inner.txt exists.
        OnFileDialog(Path.Combine(dir, "inner.txt"))
        Form.MB_CheckifFileExists.PerformClick()
        PumpUntil(Function() Form.L_status.Text.Contains("inner.txt"))
        Assert.Equal("File exists: inner.txt", Form.L_status.Text)

        ' On a file row the check runs in the file's folder (here the root).
        SelectNode("a.txt")
        OnFileDialog(Path.Combine(dir, "a.txt"))
        Form.MB_CheckifFileExists.PerformClick()
        PumpUntil(Function() Form.L_status.Text.Contains("a.txt"))
        Assert.Equal("File exists: a.txt", Form.L_status.Text)

        ' a.txt is still selected, so the folder check looks in the root, where Docs is.
        OnFileDialog(dir)
        Form.MB_CheckifFolderExists.PerformClick()
        PumpUntil(Function() Form.L_status.Text.Contains("Docs"))
        Assert.Equal("Folder exists: Docs", Form.L_status.Text)

        ' missing.txt exists only on disk and not in the root, so the status reports it as absent.
        OnFileDialog(Path.Combine(dir, "missing.txt"))
        Form.MB_CheckifFileExists.PerformClick()
        PumpUntil(Function() Form.L_status.Text = "File does not exist: missing.txt")
    End Sub

    <Fact>
    Public Sub ChecksAndUnchecksTheChildren()
        ' MB_CheckChildNodes toggles: the first click checks every child of the selected root and
        ' the second unchecks them all.
        Form.TreeListView1.SelectedNode = Form.GrandRoot
        Form.MB_CheckChildNodes.PerformClick()
        Assert.True(Form.GrandRoot.Nodes.Cast(Of TreeListNode).All(Function(n) n.Checked))
        Form.MB_CheckChildNodes.PerformClick()
        Assert.Empty(Form.TreeListView1.CheckedItems)
    End Sub

    Private Shared Sub TypeAndClick(box As Control, text As String, button As Button)
        box.Text = text
        button.PerformClick()
    End Sub

    ''' <summary>The stand-in's files of that name (read under its lock: its server thread changes the list).</summary>
    Private Function Copies(name As String) As List(Of MfFile)
        SyncLock MfAccount.Gate
            Return Acc.Files.Where(Function(f) f.Name = name).ToList()
        End SyncLock
    End Function

    Private Function Row(text As String) As CustomsItemNode
        Return Child(Form.GrandRoot, text)
    End Function

    Private Shared Function Child(parent As TreeListNode, text As String) As CustomsItemNode
        ' The null-conditional makes a missing parent give Nothing instead of an error, so
        ' Child(Row(...), ...) can be polled before the parent row exists.
        Return parent?.Nodes.Cast(Of CustomsItemNode).FirstOrDefault(Function(n) n.Text = text)
    End Function

    Private Sub SelectNode(text As String)
        Form.TreeListView1.SelectedNode = Row(text)
    End Sub

    ''' <summary>Picks the folder in the next _Folders dialog and confirms.</summary>
    Private Shared Sub ChooseFolder(text As String)
        OnDialog(Of _Folders)(Sub(d)
                                  Dim all = New List(Of TreeNode)
                                  Dim walk As Action(Of TreeNodeCollection) = Sub(c)
                                                                                  ' The walk goes depth first through every level, so
                                                                                  ' a folder nested anywhere in the tree can be
                                                                                  ' chosen. First fails if no node has the text.
                                                                                  For Each n As TreeNode In c : all.Add(n) : walk(n.Nodes) : Next
                                                                              End Sub
                                  walk(d.VistaTreeView1.Nodes)
                                  d.VistaTreeView1.SelectedNode = all.First(Function(n) n.Text = text)
                                  ' B_browseFolders confirms the chosen folder.
                                  d.B_browseFolders.PerformClick()
                              End Sub)
    End Sub

    ''' <summary>Whether the activity log (_Logging, opened from TSB_Log) shows an entry holding the text.</summary>
    Private Function LogShows(text As String) As Boolean
        Dim rows As New List(Of String)
        ' The handler is queued before TSB_Log opens the dialog. Column 2 holds each entry's text,
        ' and closing the dialog lets the click return.
        OnDialog(Of _Logging)(Sub(d)
                                  rows.AddRange(d.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(2).Value)))
                                  d.Close()
                              End Sub)
        Form.TSB_Log.PerformClick()
        ' Cells with no value, such as those of an empty row, are skipped.
        Return rows.Any(Function(r) r IsNot Nothing AndAlso r.Contains(text))
    End Function

    ''' <summary>Drops rows of the tree onto another row, as a drag inside the list does, and clicks the drop menu's item.</summary>
    Private Sub DropOn(nodes As TreeListNode(), target As TreeListNode, menuText As String)
        Dim view = Form.TreeListView1
        ' UpdateItems brings the list's rows up to date with the tree, so the target's row and its
        ' bounds can be found through its Tag.
        view.UpdateItems()
        Dim rowBounds = view.Items.Cast(Of ListViewItem).First(Function(r) r.Tag Is target).Bounds
        ' The drop point is 5 pixels in from the row's left edge and halfway down it, converted to
        ' screen coordinates as DragEventArgs carries them.
        Dim p = view.PointToScreen(New Drawing.Point(rowBounds.X + 5, rowBounds.Y + rowBounds.Height \ 2))
        ' The data uses the format name and node list that the view reads for drags of its own
        ' rows.
        Dim data As New DataObject("WinControls.ListView.TreeListNodes", nodes.ToList())
        ' OnDragDrop is protected, so it is called by reflection, with all effects allowed and
        ' Move chosen.
        view.GetType().GetMethod("OnDragDrop", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(view, {New DragEventArgs(data, 0, p.X, p.Y, DragDropEffects.All, DragDropEffects.Move)})
        ' Pump lets the drop menu open before its items are searched.
        Pump()
        ' ToolStripManager's private static toolstrips list holds weak references to the strips.
        ' The first item with the text on a visible context menu is clicked, and First fails if
        ' none matches.
        Dim strips = CType(GetType(ToolStripManager).GetField("toolstrips", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing), List(Of WeakReference))
        strips.Select(Function(w) TryCast(w.Target, ContextMenuStrip)).Where(Function(m) m IsNot Nothing AndAlso m.Visible) _
            .SelectMany(Function(m) m.Items.Cast(Of ToolStripItem)).First(Function(i) i.Text = menuText).PerformClick()
    End Sub
End Class
