' Signs in with the entered credentials, stores the returned token, then fetches the data rooms
' and fills the room combo box with their names and ids.
Imports Newtonsoft.Json
Imports System.Windows.Forms
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports CloudsLogin

Partial Public Class _GetDracoonLoginForm

    Private Async Function T_user_DoubleClick1(sender As Object, e As EventArgs) As Task
        If String.IsNullOrEmpty(T_user.Text) OrElse String.IsNullOrEmpty(T_pass.Text) Then
            ' Raised before any request, so the button caption stays unchanged.
            Throw New Exception("Insert username/password.")
        End If
        Me.B_ShowDataRooms.Text = "Please Wait..."
        Dim tk = Await DracoonCls.Get_Token(T_user.Text, T_pass.Text)
        ' Kept on the form and reused for the room request below.
        Me.AccessToken = tk.token
        Dim RoomsList = Await DracoonCls.GET_ListRooms(Me.AccessToken)

        CoB_Rooms.Items.Clear()
        CoB_Rooms.DisplayMember = "Text"
        CoB_Rooms.ValueMember = "ID"
        For Each it In RoomsList.RoomsList
            Dim itm As New ComboboxItem
            itm.Text = it.name
            itm.ID = CStr(it.id)
            CoB_Rooms.Items.Add(itm)

        Next
        If CoB_Rooms.Items.Count > 0 Then
            ' With an empty list nothing is selected, yet the box is still enabled below.
            CoB_Rooms.SelectedIndex = 0
        End If
        Me.B_ShowDataRooms.Text = "Show Data Rooms"
        CoB_Rooms.Enabled = True
    End Function
End Class
