Imports MediaFire_Explorer

''' <summary>Issue 7: signing in and browsing the account from the window.</summary>
Public Class BrowseTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        Window.Close()
    End Sub

    <Fact>
    Public Sub SignInShowsTheAccountRootAndQuota()
        Dim acc = NewAccount()
        Dim docs = acc.AddFolder("Docs")
        acc.AddFile("a.txt", New Byte() {1, 2, 3})
        Dim form = Open()
        SignIn(form, acc.Email, acc.Password)
        Assert.Equal(New String() {"Docs", "a.txt"}, form.GrandRoot.Nodes.Select(Function(n) n.Text).ToArray())
        Assert.Contains("(Test User)", form.L_UsageResult.Text)
        Assert.True(form.TSB_tasks.Enabled AndAlso form.ToolStrip1.Enabled AndAlso form.P_search.Enabled)
    End Sub

    <Fact>
    Public Sub WrongPasswordShowsTheServiceErrorAndStaysSignedOut()
        Dim acc = NewAccount()
        Dim form = Open()
        SignIn(form, acc.Email, "wrong")
        Assert.Contains("Credentials you entered are invalid", Assert.Single(Messages))
        Assert.Equal(Messages(0), form.L_status.Text)
        Assert.False(form.TSB_refresh.Enabled)
        Assert.Equal(0, form.TreeListView1.Nodes.Count)
    End Sub
End Class
