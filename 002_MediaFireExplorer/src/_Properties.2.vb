' On load, the title panel is made draggable. If a preview URL exists, the form downloads a
' resized copy of the image and shows it in the picture box.
Imports System.Drawing.Text
Partial Public Class _Properties
    Inherits System.Windows.Forms.Form

    Private Async Sub _Properties_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim dragControl As New DragControl
        dragControl.TargetControl = Me.P_TITLE
        dragControl.MaximiseOnDoubleClick = False


        If Not String.IsNullOrEmpty(PreviewUrl) Then
            ' Requests a 191x145 version of the image.
            Using client As New Net.Http.HttpClient
                Dim bytes = Await client.GetByteArrayAsync(MainForm.mdfr.Data.ResizeDirectImageUrl(PreviewUrl, MediafireSDK.utilitiez.ImageResizeEnum._191x145))
                ' The MemoryStream is left open because GDI+ may read from the stream for as long
                ' as the Image is in use.
                Me.PictureBox1.Image = Image.FromStream(New IO.MemoryStream(bytes))
            End Using
        End If

    End Sub

End Class
