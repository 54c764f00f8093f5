' Click handler that signs in to BackBlaze with the typed credentials, keeps the returned token
' and API URL on the form, then fills the bucket combo box with name and ID pairs.
Partial Public Class _GetBackBlazeLoginForm
    Private Async Sub B_ListBuckets_Click(sender As Object, e As EventArgs) Handles B_ShowBuckets.Click
        If Me.T_user.Text = String.Empty OrElse Me.T_pass.Text = String.Empty Then
            ' This check runs before the Try, so its exception is not shown by the message box in
            ' the Catch below.
            Throw New System.Exception("Insert username/password.")
        Else
            Me.B_ShowBuckets.Text = "Please Wait..."
        End If
        Try
            Dim T = Await ExportToCloud.BackBlazeCls.Get_Token(Me.T_user.Text, Me.T_pass.Text)
            Me.AccessToken = T.authorizationToken
            Me.ApiBaseUrl = T.apiUrl
            Dim Buckets = Await BackBlazeCls.GET_ListBuckets(T.accountId, T.apiUrl, T.authorizationToken)
            Me.CoB_Buckets.DisplayMember = "Text"
            Me.CoB_Buckets.ValueMember = "ID"
            ' Items are cleared first, so each click shows the current buckets once.
            Me.CoB_Buckets.Items.Clear()
            For Each item In Buckets.BucketsList
                Dim cmboxitm As New ComboboxItem
                cmboxitm.Text = item.bucketName
                cmboxitm.ID = item.bucketId
                Me.CoB_Buckets.Items.Add(cmboxitm)
            Next
            ' The first bucket is selected only when one exists, since index 0 is not valid on an
            ' empty list.
            If Me.CoB_Buckets.Items.Count > 0 Then
                Me.CoB_Buckets.SelectedIndex = 0
            End If
            Me.B_ShowBuckets.Text = "Show Buckets"
            Me.CoB_Buckets.Enabled = True
        Catch ex As System.Exception
            ' On failure the button label is restored, but the combo box's enabled state is left
            ' as it was.
            Me.B_ShowBuckets.Text = "Show Buckets"
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try
    End Sub
End Class
