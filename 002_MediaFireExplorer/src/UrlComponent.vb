''' <summary>
''' Shows a file name and a URL in two child text fields, and copies the URL to the clipboard when
''' the URL field's button is clicked. Each setter writes both the private backing property and the
''' field. Each getter reads the field, so callers get whatever the field currently holds.
''' </summary>
Public Class UrlComponent

    Private Property _TheFileName As String
    Public Property TheFileName As String
        Set(ByVal value As String)
            _TheFileName = value
            Me.T_filename.Text = value
        End Set
        Get
            Return Me.T_filename.Text
        End Get
    End Property

    Private Property _TheFileUrl As String
    Public Property TheFileUrl As String
        Set(ByVal value As String)
            _TheFileUrl = value
            Me.T_fileurl.Text = value
        End Set
        Get
            Return Me.T_fileurl.Text
        End Get
    End Property

    Private Sub T_fileurl_BTNButtonClicked(sender As Object, e As EventArgs) Handles T_fileurl.BTNButtonClicked
        System.Windows.Forms.Clipboard.SetText(Me.T_fileurl.Text)
    End Sub
End Class
