' An about dialog that shows the product version, adding a BETA suffix when the configuration's
' ShowAppWithBeta flag is set, and closes when Escape is pressed.
Imports System.Runtime.CompilerServices
Imports System.Windows.Forms
Public Class _About

    Private Async Sub _About_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.L_Version.Text = $"Version : {ProductVersion}{If(ReadSettings.Configuration.ShowAppWithBeta, " BETA", "")}"
    End Sub

#Region "Form Keys Events"
    Private Sub _About_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' Ctrl+V only shows an information message, then returns before the Escape check runs.
        If e.Control AndAlso e.KeyCode = Keys.V Then
            MessageBox.Show("Paste call", "Paste",
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub
#End Region


End Class
