' Fills a fixed account summary list when the form is shown, after awaiting user info, space quota
' and root folder metadata one after another. Rows are addressed by index, so the list's item
' order must match: text goes into SubItems(1), while rows 3, 5 and 6 get embedded segment
' progress bars.
Imports MediafireSdk
Imports MediafireSdk.Data
Imports MediafireSdk.Json

Public Class _AccountSummary


    Private Async Sub _AccountSummary_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Dim userinfo As JSON_UserInfo = Await MainForm.mdfr.Account.UserInfo
        Dim space = Await MainForm.mdfr.Account.SpaceQuota
        Dim rootinfo = Await MainForm.mdfr.Data.Folder.Metadata(String.Empty)
        ListViewEmbeddedControls1.Items(0).SubItems(1).Text = userinfo.response.user_info.first_name
        ListViewEmbeddedControls1.Items(1).SubItems(1).Text = userinfo.response.user_info.last_name
        ListViewEmbeddedControls1.Items(2).SubItems(1).Text = userinfo.response.user_info.email
        ' The storage bar's maximum is Val(storage_limit) plus Val(storage_bonus), so "10" and "5"
        ' give 15; Val yields 0 for text that starts with no number. Only this bar gets the
        ' over-quota flag.
        ListViewEmbeddedControls1.AddEmbeddedControl(CreateSegmentProgressBar(space.response.storage_used, Val(space.response.storage_limit) + Val(space.response.storage_bonus), userinfo.response.user_info.StorageOverQuota), 1, 3)
        ListViewEmbeddedControls1.Items(4).SubItems(1).Text = FuncCore.ConvSize(space.response.bandwidth_used)
        ListViewEmbeddedControls1.AddEmbeddedControl(CreateSegmentProgressBar(space.response.streaming_bandwidth_today, space.response.streaming_bandwidth_limit, False), 1, 5)
        ListViewEmbeddedControls1.AddEmbeddedControl(CreateSegmentProgressBar(space.response.one_time_keys_today, space.response.one_time_keys_limit, False), 1, 6)
        ListViewEmbeddedControls1.Items(7).SubItems(1).Text = rootinfo.response.folder_info.total_files
        ListViewEmbeddedControls1.Items(8).SubItems(1).Text = rootinfo.response.folder_info.total_folders
        ListViewEmbeddedControls1.Items(9).SubItems(1).Text = space.response.storage_bonus
    End Sub

End Class
