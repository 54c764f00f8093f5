' Collects MediaFire credentials. On load it fills the fields from the saved login with Id
' "Selected". The history button can swap in a login chosen in another dialog. The login button
' returns OK and leaves the credentials in LoginNode, first saving them as a new login when they
' differ from the held one.
Imports CloudsLoginAPI
Public Class _login
    Public Property LoginNode As CloudsLoginAPI.Model.MediaFire
    Private Sub _login_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Icon = My.Forms.MainForm.Icon
        ' Dragging the title panel or label moves the window, and double-clicking it does not
        ' maximise.
        Dim P_dc = New DragControl With {.TargetControl = P_TITLE, .MaximiseOnDoubleClick = False}
        Dim L_dc = New DragControl With {.TargetControl = L_apptitle, .MaximiseOnDoubleClick = False}
        ' If no saved login matches, the fields stay empty and LoginNode stays Nothing.
        Dim Node = ReadOnlySettings.CLoginAPI.Select.Single.MediaFire(CloudsLoginAPI.Enums.SingleWith.Id, "Selected")
        If Not Node Is Nothing Then
            T_username.Text = Node.Username
            T_password.Text = Node.Password
            Me.LoginNode = Node
        End If
    End Sub

    Private Sub B_login_Click(sender As Object, e As EventArgs) Handles B_login.Click
        ' If either field is empty, the click does nothing and the dialog stays open.
        If Not String.IsNullOrEmpty(T_username.Text) AndAlso Not String.IsNullOrEmpty(T_password.Text) Then
            ProgressIndicator1.Start()
            'Login!
            ' Typed credentials (not those of the login picked from the history) become a new saved login.
            If LoginNode Is Nothing OrElse LoginNode.Username <> T_username.Text OrElse LoginNode.Password <> T_password.Text Then
                LoginNode = New Model.MediaFire With {.Username = T_username.Text, .Password = T_password.Text, ._UsedDate = DateTime.Now}
                ReadOnlySettings.CLoginAPI.Insert.MediaFire(LoginNode)
            End If
            Me.DialogResult = DialogResult.OK
            ProgressIndicator1.Stop()
        End If
    End Sub

    Private Sub B_LoginsHistory_Click(sender As Object, e As EventArgs) Handles B_LoginsHistory.Click
        Dim loginsHist As New _LoginsHistory()
        If loginsHist.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            ' Only an OK result copies the chosen login, so cancelling keeps the fields and
            ' LoginNode as they were.
            T_username.Text = loginsHist.LoginNode.Username
            T_password.Text = loginsHist.LoginNode.Password
            Me.LoginNode = loginsHist.LoginNode
        End If
    End Sub
End Class
