Imports System.Drawing.Text
Partial Public Class _Properties
    Inherits System.Windows.Forms.Form

    Private Async Sub _Properties_Load(sender As Object, e As EventArgs)
        Dim dragControl As New DragControl
        dragControl.TargetControl = Me.P_TITLE
        dragControl.MaximiseOnDoubleClick = False


        ' With no preview URL nothing is requested, and the picture box keeps its current image.
        If Not String.IsNullOrEmpty(PreviewUrl) Then
            ' Requests a 200-pixel zoom-cropped version of the image.
            Dim bmp = Await Thumnail.SetThumnail(MainForm.mdfr.Data.File.ResizeDirectImageUrl(PreviewUrl, MediafireSDK.utilitiez.ImageResizeEnum.byZoomCrop200), 10)
            Me.PictureBox1.Image = bmp
        End If

    End Sub

End Class
