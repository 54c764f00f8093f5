' Fills a fixed ten-row account list from three MediaFire calls: user info, space quota and folder
' metadata. Names, email, totals and bonus go in as text in column 1. Storage, streaming bandwidth
' and one-time keys are shown as embedded segment progress bars built from a used value and a
' limit.
Imports DevComponents.AdvTree
Imports System.Runtime.CompilerServices
Imports MediafireSDK
Imports PrireLor.FileFolderDialogs
Imports SevenZip
Imports MediafireSDK.JSON
Public Class _AccountSummary

    ''' <summary>
    ''' The three requests run one after another, each awaited before the next starts. A failed
    ''' request shows its message and leaves the rows that were not reached empty.
    ''' </summary>
    Private Async Sub _AccountSummary_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Dim userInfo = Await MainForm.mdfr.Account.UserInfo()
            Dim spaceQuota = Await MainForm.mdfr.Account.SpaceQuota()
            Dim folderMeta = Await MainForm.mdfr.Data.Folder(String.Empty).Metadata()

            ' Rows are addressed by fixed index 0 to 9, so the designer's row order must match
            ' these indexes.
            ListViewEmbeddedControls1.Items(0).SubItems(1).Text = userInfo.Response.user_info.first_name
            ListViewEmbeddedControls1.Items(1).SubItems(1).Text = userInfo.Response.user_info.last_name
            ListViewEmbeddedControls1.Items(2).SubItems(1).Text = userInfo.Response.user_info.email
            ' The storage limit is the sum of the limit and the bonus, converted with Val, so
            ' limit "10" and bonus "5" give 15; a non-numeric string counts as 0. The over-quota
            ' flag from user info is passed as the bar's third argument.
            ListViewEmbeddedControls1.AddEmbeddedControl(CreateSegmentProgressBar(spaceQuota.Response.storage_used, Val(spaceQuota.Response.storage_limit) + Val(spaceQuota.Response.storage_bonus), userInfo.Response.user_info.StorageOverQuota), 1, 3)

            ' Bandwidth has no limit here, so it is shown as a formatted size rather than a bar.
            ListViewEmbeddedControls1.Items(4).SubItems(1).Text = FuncCore.ConvSize(spaceQuota.Response.bandwidth_used)
            ' Streaming bandwidth and one-time keys pass False for the over-quota flag.
            ListViewEmbeddedControls1.AddEmbeddedControl(CreateSegmentProgressBar(spaceQuota.Response.streaming_bandwidth_today, spaceQuota.Response.streaming_bandwidth_limit, False), 1, 5)
            ListViewEmbeddedControls1.AddEmbeddedControl(CreateSegmentProgressBar(spaceQuota.Response.one_time_keys_today, spaceQuota.Response.one_time_keys_limit, False), 1, 6)

            ListViewEmbeddedControls1.Items(7).SubItems(1).Text = folderMeta.Response.folder_info.total_files
            ListViewEmbeddedControls1.Items(8).SubItems(1).Text = folderMeta.Response.folder_info.total_folders

            ListViewEmbeddedControls1.Items(9).SubItems(1).Text = spaceQuota.Response.storage_bonus
        Catch ex As MediafireException
            MsgBox(ex.Message)
        End Try
    End Sub
End Class
