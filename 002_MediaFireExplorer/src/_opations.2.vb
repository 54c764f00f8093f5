' Logs into the upload service with this form's credentials and registers the main form's
' file-hosting login. It then saves the returned API key as the selected setting and closes the
' dialog with OK.
Partial Class _opations

    Private Async Sub LoginUploadMagnet()

        ' Both user and password fields must be filled; otherwise nothing happens.
        If String.IsNullOrEmpty(T_UploadMagnet_user.Text) OrElse String.IsNullOrEmpty(T_UploadMagnet_pass.Text) Then Exit Sub

        ProgressIndicator1.Start()

        Try

            Dim session As DorsaRa.GetToken.loginSession = Await DorsaRa.GetToken.GetToken(T_UploadMagnet_user.Text, T_UploadMagnet_pass.Text)
            Dim client As New DorsaRa.XClient(session)
            ' If registration fails, the sub stops the indicator and returns before fetching user
            ' info, so no key is saved.
            If Not Await client.SetFileShareLogins(DorsaRa.UPMutilities.FileShareServiceEnum.MediaFire, MainForm.mf_user, MainForm.mf_pass, True, False, True) Then
                MsgBox("The file-hosting login could not be registered.")
                ProgressIndicator1.Stop()
                Return
            End If
            Dim info As DorsaRa.JSON.JSON_UserInfo = Await client.UserInfo()

            T_UploadMagnet_apikey.Text = info.APIKey

            ReadOnlySettings.CLoginAPI.Insert.UploadMagnet(New CloudsLoginAPI.Model.UploadMagnet With {.ApiKey = info.APIKey, ._UsedDate = DateTime.Now, ._TheDefaultMark = "Selected"})

            DialogResult = DialogResult.OK

        Catch ex As DorsaRa.DorsaRaException

            MsgBox(ex.Message)
            ProgressIndicator1.Stop()

        End Try

        ProgressIndicator1.Stop()

    End Sub

End Class
