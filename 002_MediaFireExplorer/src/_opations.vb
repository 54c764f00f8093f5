' Handles the connect button in the options dialog. It signs in with the entered user name and
' password and registers MainForm's stored file-hosting credentials with that session. It then
' reads the account's API key, shows it and saves it as the selected entry. On success the dialog
' closes with OK. The progress indicator runs while these awaited calls are in progress.
Imports DorsaRa
Imports CloudsLoginAPI

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class _opations
    Inherits System.Windows.Forms.Form

    Private Async Sub T_Connect_Click(sender As Object, e As EventArgs)
        ' If either field is empty, nothing happens and no message is shown.
        If Not String.IsNullOrEmpty(T_UploadMagnet_user.Text) AndAlso
            Not String.IsNullOrEmpty(T_UploadMagnet_pass.Text) Then

            Me.ProgressIndicator1.Start()

            Try

                Dim getLoginSession As DorsaRa.GetToken.loginSession =
                    Await DorsaRa.GetToken.GetToken(T_UploadMagnet_user.Text, T_UploadMagnet_pass.Text)

                Dim client As New DorsaRa.XClient(getLoginSession)

                Dim ge As Boolean = Await client.SetFileShareLogins(DorsaRa.UPMutilities.FileShareServiceEnum.clicknupload,
                                                                    MainForm.mf_user,
                                                                    MainForm.mf_pass, True, False, True)

                ' When registration fails, the dialog stays open and no API key is fetched or
                ' saved.
                If Not ge Then
                    MsgBox("The file-hosting login could not be registered.")
                    Me.ProgressIndicator1.Stop()
                    Return
                End If

                Dim xinfo As DorsaRa.JSON.JSON_UserInfo = Await client.UserInfo

                T_UploadMagnet_apikey.Text = xinfo.APIKey

                ' The saved record is stamped with the current time and marked "Selected".
                ReadOnlySettings.CLoginAPI.Insert.UploadMagnet(New CloudsLoginAPI.Model.UploadMagnet _
                                                               With {
                                                               .ApiKey = xinfo.APIKey,
                                                               ._UsedDate = DateTime.Now,
                                                               ._TheDefaultMark = "Selected"
                                                            })

                ' Setting DialogResult closes the dialog when it is shown modally.
                DialogResult = DialogResult.OK

            Catch ex As DorsaRa.DorsaRaException
                ' Only DorsaRaException is reported here, and the dialog stays open.
                MsgBox(ex.Message)
                Me.ProgressIndicator1.Stop()

            End Try

            Me.ProgressIndicator1.Stop()

        End If

    End Sub
End Class
