' Dialog that tries a MediaFire sign-in with the typed username and password, shows progress and
' the outcome in a status label, and keeps the resulting node in LognNod for the caller.
Imports CloudsLoginAPI.Model
Public Class _AddLogin
    Public Property LognNod As MediaFire = Nothing
    Private Async Sub B_ok_Click(sender As Object, e As EventArgs) Handles B_ok.Click
        PleaseWaitControl1.Visible = True : L_Status.Text = "connecting..." : L_Status.Visible = True
        ' Clearing LognNod first means a failed retry leaves Nothing rather than an earlier
        ' successful node.
        LognNod = Nothing : Dim logData_n As New MediaFire

        Dim CheckAccount = Await logData_n.GoLogin(T_username.Text, T_password.Text)
        If CheckAccount.Success Then
            PleaseWaitControl1.Visible = False : L_Status.Text = "All Done" : L_Status.Visible = True
            LognNod = CheckAccount.Node
        Else
            PleaseWaitControl1.Visible = False : L_Status.Text = "Failed, wrong credentials or internet connection problems"
        End If
    End Sub

    Private Sub _AddLogin_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = MainForm.Icon

        ' The title panel and title label both act as drag handles, with double-click maximising
        ' turned off.
        Dim DragControl1 As New DragControl
        DragControl1.TargetControl = P_TITLE
        DragControl1.MaximiseOnDoubleClick = False
        Dim DragControl2 As New DragControl
        DragControl2.TargetControl = L_apptitle
        DragControl2.MaximiseOnDoubleClick = False

    End Sub
End Class
