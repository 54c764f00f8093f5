Imports MediaFire_Explorer

''' <summary>Signing in and browsing the account from the window.</summary>
Public Class BrowseTests
    Implements IDisposable

    ''' <summary>
    ''' Closes the window that Open showed for the test, so no main form is left over when the next
    ''' test begins.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Window.Close()
    End Sub

    <Fact>
    Public Sub SignInShowsTheAccountRootAndQuota()
        ' Each test uses a new account, so its folders, files and saved login do not mix with
        ' those of other tests.
        Dim acc = NewAccount()
        acc.AddFolder("Docs")
        acc.AddFile("a.txt", New Byte() {1, 2, 3})
        Dim form = Open()
        SignIn(form, acc.Email, acc.Password)
        ' The root lists the folder before the file, in the order they were added, and the quota
        ' line counts the one 3-byte file.
        Assert.Equal(New String() {"Docs", "a.txt"}, form.GrandRoot.Nodes.Select(Function(n) n.Text).ToArray())
        Assert.Equal("Quota: 3 Bytes/10 GB - (Test User)", form.L_UsageResult.Text)
        ' Signing in saves the login, so the history store holds a row for this email afterwards.
        Assert.Contains(ReadOnlySettings.CLoginAPI.Select.Collection.MediaFire(), Function(l) l.Username = acc.Email)
        Assert.True(form.TSB_tasks.Enabled AndAlso form.ToolStrip1.Enabled AndAlso form.P_search.Enabled)
    End Sub

    <Fact>
    Public Sub OpenFolderLoadMoreRefreshAndSelect()
        Dim acc = NewAccount()
        Dim docs = acc.AddFolder("Docs")
        acc.AddFolder("Inner", docs.Key)
        For i = 1 To 7 : acc.AddFile($"f{i}.txt", New Byte(99) {}, docs.Key) : Next
        Dim form = Open()
        ' The limit is set after Open and before signing in, so the folder listing below pages at
        ' five. Docs holds one folder and seven files, so the first page shows Inner and f1 to f5,
        ' six rows in all. Load More adds f6 and f7 for eight rows, and the button then turns off
        ' because nothing is left to fetch.
        ReadOnlySettings.opt.LimitResults = 5
        SignIn(form, acc.Email, acc.Password)
        Dim node As CustomsItemNode = form.GrandRoot.Nodes(0)
        DoubleClick(node)
        PumpUntil(Function() node.Nodes.Count = 6)
        Assert.Equal({"Inner", "f1.txt", "f5.txt"}, {node.Nodes(0).Text, node.Nodes(1).Text, node.Nodes(5).Text})
        Assert.Equal({"1", "5"}, {form.L_FoldersCount.Text, form.L_FileCount.Text})
        Assert.True(form.B_LoadMore.Enabled)

        form.B_LoadMore.PerformClick()
        PumpUntil(Function() node.Nodes.Count = 8)
        Assert.Equal("f7.txt", node.Nodes(7).Text)
        Assert.False(form.B_LoadMore.Enabled)

        ' Nodes(1) is f1.txt, the first file after the Inner folder.
        Dim file As CustomsItemNode = node.Nodes(1)
        form.TreeListView1.SelectedNode = file
        Assert.Equal("Test User\Docs\f1.txt", form.CrumbEX1.FullPath)
        Assert.True(form.CrumbEX1.Width >= form.CrumbEX1.Control.GetPreferredSize(Drawing.Size.Empty).Width)   ' wide enough to show it
        Assert.Equal({"100 Bytes", "f1.txt"}, {file.SubItems(0).Text, CType(form.PropertyGridEx1.SelectedObject, MainForm.FileProperty).Name})

        ' Each added file is expected after a refresh. TSB_refresh brings the folder to nine rows,
        ' Inner and eight files. MB_Refresh on the selected folder row then brings it to ten.
        acc.AddFile("g.txt", New Byte() {1}, docs.Key)
        form.TSB_refresh.PerformClick()
        PumpUntil(Function() node.Nodes.Count = 9)
        acc.AddFile("h.txt", New Byte() {1}, docs.Key)
        form.TreeListView1.SelectedNode = node
        form.MB_Refresh.PerformClick()
        PumpUntil(Function() node.Nodes.Count = 10)
    End Sub

    <Fact>
    Public Sub LoginsHistoryDeletesCopiesAndPicksASavedLogin()
        Dim acc = NewAccount()
        Dim form = Open()
        ' The first insert saves the account's real login, and the second saves one that the test
        ' deletes from the history window.
        ReadOnlySettings.CLoginAPI.Insert.MediaFire(New CloudsLoginAPI.Model.MediaFire With {.Username = acc.Email, .Password = acc.Password})
        Dim goneId = ReadOnlySettings.CLoginAPI.Insert.MediaFire(New CloudsLoginAPI.Model.MediaFire With {.Username = "gone@example.com", .Password = "x"})
        Dim copied As String = Nothing
        ' Both handlers are queued before the login button is clicked. In the login dialog the
        ' history button opens _LoginsHistory, whose handler deletes, copies and picks a login.
        ' B_login then signs in with the picked details.
        OnDialog(Of _login)(Sub(d)
                                d.B_LoginsHistory.PerformClick()
                                d.B_login.PerformClick()
                            End Sub)
        OnDialog(Of _LoginsHistory)(
            Sub(h)
                ' Last picks the newest row when the email appears more than once in the grid.
                Dim rowOf = Function(email As String) h.DataGridView1.Rows.Cast(Of DataGridViewRow).Last(Function(r) r.Cells("Col_email").Value = email)
                h.DataGridView1.CurrentCell = rowOf("gone@example.com").Cells("Col_email")
                h.DeleteLoginDetails_TSMI.PerformClick()
                Dim row = rowOf(acc.Email)
                h.DataGridView1.CurrentCell = row.Cells("Col_email")
                h.CopyAccessToken_TSMI.PerformClick()
                copied = Clipboard.GetText()
                ' A click in the Col_ok cell of the account's row picks that login for the login
                ' dialog.
                Raise(h.DataGridView1, "OnCellClick", New DataGridViewCellEventArgs(h.Col_ok.Index, row.Index))
            End Sub)
        ' Yes is the reply to the confirmation that the delete asks for.
        Answer = DialogResult.Yes
        form.B_login.PerformClick()
        PumpUntil(Function() form.TSB_refresh.Enabled)
        Assert.Equal(acc.Email & Environment.NewLine & acc.Password, copied)
        Assert.Null(ReadOnlySettings.CLoginAPI.Select.ByID.MediaFire(goneId))
        ' Exactly one saved login for the email remains after signing in with a picked login.
        Assert.Single(ReadOnlySettings.CLoginAPI.Select.Collection.MediaFire(), Function(l) l.Username = acc.Email)
        Assert.Equal("Deleted successfully", Messages.Last())
    End Sub

    <Fact>
    Public Sub WrongPasswordShowsTheServiceErrorAndStaysSignedOut()
        Dim acc = NewAccount()
        Dim form = Open()
        SignIn(form, acc.Email, "wrong")
        ' The service's error is shown once as a message and copied to the status bar. The refresh
        ' button stays off and the tree stays empty.
        Assert.Contains("Credentials you entered are invalid", Assert.Single(Messages))
        Assert.Equal(Messages(0), form.L_status.Text)
        Assert.False(form.TSB_refresh.Enabled)
        Assert.Equal(0, form.TreeListView1.Nodes.Count)
    End Sub
End Class
