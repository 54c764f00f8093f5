Partial Public Class _Properties
    ''' <summary>
    ''' Auto-implemented; stays Nothing until a caller assigns a preview address.
    ''' </summary>
    Public Property PreviewUrl As String

    Private Sub _Properties_Load(sender As Object, e As EventArgs) Handles MyBase.Load


    End Sub

End Class
