Imports GithubAppUpdate
Imports GithubAppUpdate.JSON
Imports System.Net.Http.Formatting
Imports System.Threading.Tasks
Imports System.Net.Http
Imports System.Threading

Public Class _About
    Dim repoOwner As String = "sampleuser"
    Dim app As String = "MediaFire-Explorer"
    Dim clnt As IClient = New GAUClient()

    Private Async Sub _About_Load(sender As Object, e As EventArgs) Handles Me.Load
        'add the version
        L_CureentVersion.Text = "V" & My.Application.Info.Version.ToString
        ' Pumps pending messages so the version text paints before the lookup starts.
        Application.DoEvents()

        'check for latest version
        TheRelease = Nothing
        Dim _Local As New TaskFactory()
        ' Runs the release lookup on a thread-pool thread so the form stays responsive; after the
        ' Await, the code continues on the UI thread.
        Await _Local.StartNew(Sub()
                                  Dim URL As String = String.Format("https://api.github.com/repos/{0}/{1}/releases/latest", repoOwner, app)
                                  Dim latestTask As Task(Of JSON_GetLatest) = clnt.GetMeLatest_GithubV3(URL)
                                  ' Blocking on Result here holds only the pool thread, and
                                  ' TheRelease is read only after the Await finishes.
                                  TheRelease = latestTask.Result
                              End Sub)

        'lets get the right info
        If Not TheRelease Is Nothing Then
            'get the status and validate the url
            If TheRelease.tag_name = String.Format("v{0}", My.Application.Info.Version.ToString) Then
                'no need to update
                L_GetLatestVersion.Visible = False
                Exit Sub
            Else
                'need to inform the user
                Dim asset = TheRelease.assets.FirstOrDefault
                L_GetLatestVersion.Visible = asset IsNot Nothing
                'lets put the url to a property
                If asset IsNot Nothing Then L_GetLatestVersion.Tag = asset.browser_download_url.ToString
            End If

        End If
    End Sub

    ''' <summary>
    ''' One token for the form's lifetime; once cancelled on closing it stays cancelled.
    ''' </summary>
    Private DOWNLOADCancellationToken As New CancellationTokenSource
    ''' <summary>
    ''' Uses only the first release asset, saved under its own name in the user's temp folder.
    ''' </summary>
    Public Async Function StartDownload(TheRelease As JSON_GetLatest) As Task
        'build the path
        Dim Name As String = TheRelease.assets.FirstOrDefault().name
        Dim LOCAL As String = My.Computer.FileSystem.SpecialDirectories.Temp
        Dim TMPPath As String = String.Format("{0}\{1}", LOCAL, Name)

        'download the update
        Dim _Local As New TaskFactory()
        Await _Local.StartNew(Sub()
                                  'things to run once the staus is given
                                  AddHandler clnt.ReportStatus, AddressOf ReportStatus
                                  'begin the download
                                  clnt.DownloadUpdate(TheRelease.assets.FirstOrDefault().browser_download_url, TMPPath, DOWNLOADCancellationToken.Token)
                              End Sub)
    End Function

    ''' <summary>The release found on Load; its link downloads the first asset.</summary>
    Private TheRelease As JSON_GetLatest

    Private Async Sub L_GetLatestVersion_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles L_GetLatestVersion.LinkClicked
        Await StartDownload(TheRelease)
    End Sub

    Private Sub _About_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        'stop the download if open
        DOWNLOADCancellationToken.Cancel()
    End Sub
    ''' <summary>
    ''' Percentages map onto the bar's 0 to 100 range set in the designer.
    ''' </summary>
    Private Sub ReportStatus(ReportClass As ReportStatus)
        'report the status information
        Me.GoogleMDProgressBar1.Value = ReportClass.ProgressPercentage
    End Sub

    Private Sub L_Bug_Click(sender As Object, e As EventArgs) Handles L_Bug.Click
        FuncCore.TokenContextMenu(String.Format("https://github.com/{0}/{1}/issues", repoOwner, app), L_Bug, app)
    End Sub

    Private Sub L_Author_Click(sender As Object, e As EventArgs) Handles L_Author.Click
        FuncCore.TokenContextMenu("https://author.example/", L_Author, app)
    End Sub

    Private Sub L_Website_Click(sender As Object, e As EventArgs) Handles L_Website.Click
        FuncCore.TokenContextMenu(String.Format("https://github.com/{0}/{1}", repoOwner, app), L_Website, app)
    End Sub
End Class
