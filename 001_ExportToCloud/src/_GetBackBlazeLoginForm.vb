' Windows form that exposes an access token and API base URL as public properties, and passes
' link-label clicks to a shared token context-menu helper.
Imports System.Web
Imports ExportToCloud.BackBlazeClass
Imports Newtonsoft.Json
Public Class _GetBackBlazeLoginForm

    ''' <summary>
    ''' Nothing in this form assigns AccessToken or ApiBaseUrl, so their values come only from
    ''' outside code.
    ''' </summary>
    Public Property AccessToken As String
    Public Property ApiBaseUrl As String

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        utilites.TokenContextMenu(Me.LinkLabel1.Text, Me.LinkLabel1, "kEYS")
    End Sub

    Private Async Sub B_ShowBuckets_Click(sender As Object, e As EventArgs) Handles B_ShowBuckets.Click


    End Sub
End Class
