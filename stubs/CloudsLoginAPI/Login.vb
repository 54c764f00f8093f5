' Stand-in for CloudsLoginAPI (the maker's saved-logins library): signing in to the clouds whose
' login the program keeps.

Public Class Login
    ''' <summary>
    ''' Signs in to UploadMagnet (through DorsaRa) and returns the account's API key as a login;
    ''' Nothing when the site refuses. Button is disabled while signing in.
    ''' </summary>
    Public Shared Async Function UploadMagnet(Email As String, Password As String, Button As System.Windows.Forms.Control) As Task(Of Model.UploadMagnet)
        Button.Enabled = False
        Try
            ' GetToken blocks on its request; off the caller's (UI) thread it cannot hold up the reply.
            Dim session = Await Task.Run(Function() DorsaRa.GetToken.GetToken(Email, Password))
            Dim info = Await New DorsaRa.XClient(session).UserInfo()
            Return New Model.UploadMagnet With {.ApiKey = info.APIKey, ._UsedDate = DateTime.Now, ._TheDefaultMark = "Selected"}
        Catch ex As DorsaRa.DorsaRaException
            Return Nothing
        Finally
            Button.Enabled = True
        End Try
    End Function
End Class
