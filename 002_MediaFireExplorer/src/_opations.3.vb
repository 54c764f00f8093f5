''' <summary>
''' Options dialog that copies the settings held in opt into its controls when it loads, and copies
''' them back when it closes, so edits reach opt only on closing. The font size is kept as a list
''' index rather than a point size. A stored login's API key is shown when one is selected. Two
''' controls act at once: the drag-drop box changes the main form's tree list, and the proxy box
''' enables or disables the proxy panel.
''' </summary>
Public Class _opations

    Private Sub _opations_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Icon = MainForm.Icon
        Dim PDragControl = New DragControl() With {.TargetControl = P_TITLE, .MaximiseOnDoubleClick = False}
        Dim PAppDrag = New DragControl() With {.TargetControl = L_apptitle, .MaximiseOnDoubleClick = False}

        CB_fontsNam.Items.AddRange(FuncCore.fontNames())
        CB_fontsNam.Text = opt.FontName

        ' opt.FontSize is an index into the size list, and closing writes SelectedIndex back, so
        ' both ends must keep that meaning.
        CB_fontsSze.SelectedIndex = opt.FontSize


        CBx_thumbnail.Checked = opt.ShowImageThumbnail
        Tbr_ThumbnailOpacity.Value = opt.ThumbnailOpacity
        T_DownloadingUploadingTimeout.Text = opt.DownloadingUploadingTimeout
        CB_UploadingFilesByDragDrop.Checked = opt.UploadingFilesByDragDrop
        T_IDMoutput.Text = opt.IDMoutput
        Num_LimitResults.Value = opt.LimitResults
        CB_SetProxy.Checked = opt.SetProxy
        T_ProxyIP.Text = opt.ProxyIP
        T_ProxyPort.Text = opt.ProxyPort
        T_ProxyUsername.Text = opt.ProxyUsername
        T_ProxyPassword.Text = opt.ProxyPassword


        ' If no login is selected, the key box keeps its designer text.
        Dim UploadMagnet = CLoginAPI.Select.Single.UploadMagnet(CloudsLoginAPI.Enums.SingleWith.Selected, "Selected")
        If UploadMagnet IsNot Nothing Then
            T_UploadMagnet_apikey.Text = UploadMagnet.ApiKey
        End If

        ' Set here as well because CheckedChanged does not fire when the loaded value equals the
        ' designer default.
        P_Proxy.Enabled = CB_SetProxy.Checked


    End Sub

    Private Sub _opations_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        opt.FontName = CB_fontsNam.Text
        opt.FontSize = CB_fontsSze.SelectedIndex
        opt.ShowImageThumbnail = CBx_thumbnail.Checked
        opt.ThumbnailOpacity = Tbr_ThumbnailOpacity.Value
        ' Text that is not numeric keeps the previous timeout. CInt rounds halves to even, so
        ' "12.5" is stored as 12.
        If IsNumeric(T_DownloadingUploadingTimeout.Text) Then
            opt.DownloadingUploadingTimeout = CInt(T_DownloadingUploadingTimeout.Text)
        End If
        opt.IDMoutput = T_IDMoutput.Text
        opt.UploadingFilesByDragDrop = CB_UploadingFilesByDragDrop.Checked
        opt.LimitResults = Num_LimitResults.Value

        opt.SetProxy = CB_SetProxy.Checked
        opt.ProxyIP = T_ProxyIP.Text
        opt.ProxyPort = T_ProxyPort.Text
        opt.ProxyUsername = T_ProxyUsername.Text
        opt.ProxyPassword = T_ProxyPassword.Text


    End Sub

    Private Sub Tbr_ThumbnailOpacity_ValueChanged(sender As Object, e As EventArgs) Handles Tbr_ThumbnailOpacity.ValueChanged
        ' The label shows the track bar's current value.
        LThumbnailOpacityVal.Text = Tbr_ThumbnailOpacity.Value
    End Sub

    Private Sub CB_UploadingFilesByDragDrop_CheckedChanged(sender As Object, e As EventArgs) Handles CB_UploadingFilesByDragDrop.CheckedChanged
        MainForm.TreeListView1.AllowDefaultDragDrop = Not CB_UploadingFilesByDragDrop.Checked
    End Sub

    Private Async Sub B_UploadMagnet_login_Click(sender As Object, e As EventArgs) Handles B_UploadMagnet_login.Click
        ' The button's caption selects the action, and only "Login" does anything.
        Select Case B_UploadMagnet_login.Text
            Case "Login"
                ' Signs in through DorsaRa and stores the API key (_opations.2).
                LoginUploadMagnet()
        End Select
    End Sub

    Private Sub L_UploadMagnet_Register_Click(sender As Object, e As EventArgs) Handles L_UploadMagnet_Register.Click
        Dim regUrl = "http://www.uploadmagnet.com/register"
        FuncCore.TokenContextMenu(regUrl, L_UploadMagnet_Register, "UploadMagnet")
    End Sub

    Private Sub CB_SetProxy_CheckedChanged(sender As Object) Handles CB_SetProxy.CheckedChanged
        P_Proxy.Enabled = CB_SetProxy.Checked
    End Sub

    Private Sub T_IDMoutput_BTNButtonClicked(sender As Object, e As EventArgs) Handles T_IDMoutput.BTNButtonClicked
        ' The box's button picks the download manager's output folder.
        Using dlg As New FolderBrowserDialog With {.SelectedPath = T_IDMoutput.Text}
            ' The dialog opens at the current path. Cancelling leaves the text unchanged.
            If dlg.ShowDialog() = DialogResult.OK Then T_IDMoutput.Text = dlg.SelectedPath
        End Using
    End Sub
End Class
