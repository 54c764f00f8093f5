Imports System.Drawing.Imaging
Imports System.IO
Imports System.Net.Http
Imports System.Net.Http.Formatting
Imports System.Text.RegularExpressions
Imports MediaFire_Explorer.UploadDownload

Public Class Thumnail

    ''' <summary>
    ''' Returns Nothing unless the file exists, the upload bar is hidden and previews are checked; W
    ''' and H apply only to files of 5,000,000 bytes or less when Small is False, and to TGA, CR2
    ''' and PSD files.
    ''' </summary>
    Public Shared Async Function SetThumnail(FileFullPath As String, Opacity As Integer, Small As Boolean, Optional W As Integer = 57, Optional H As Integer = 40, Optional ProgresPercentage As IProgress(Of ReportStatus) = Nothing) As Task(Of Image)

        If File.Exists(FileFullPath) AndAlso Main_Form.PB_Upload.Visible = False AndAlso MediaFire_Form.CB_Preview.Checked Then

            ' Keeps only the letters of the extension, so ".png" is compared as "png".
            Dim FileExt As String = Regex.Match(Path.GetExtension(FileFullPath), "[a-zA-Z]+").Value

            Dim f8First4 = IO.File.ReadAllBytes(FileFullPath)

#Disable Warning BC42016 ' Conversion de type "Object" en type "String".
            ' Math.Min stops the conversion throwing on files under eight bytes; shorter headers
            ' then match no case below.
            Dim FileHeader As String = BitConverter.ToString(f8First4, 0, Math.Min(f8First4.Length, 8))
#Enable Warning BC42016 ' Conversion de type "Object" en type "String".
            ' Stays Nothing for any header not listed in the case below.
            Dim TipoIMG As String = Nothing
            Select Case FileHeader
                Case Is = "FF-D8-FF-E0-00-10-4A-46", "89-50-4E-47-0D-0A-1A-0A"
                    TipoIMG = C_Header(Of FileHeader).Imagenes
            End Select

            If FileExt = C_Extensiones(Of Extension).bmp OrElse FileExt = C_Extensiones(Of Extension).jpeg OrElse FileExt = C_Extensiones(Of Extension).png OrElse FileExt = C_Extensiones(Of Extension).gif Then

                Dim img As Image

                If Small Then

                    Dim Original As Bitmap = Image.FromFile(FileFullPath)

                    ' The copy has the original size, so only the final thumbnail call reduces it.
                    Dim thumbImg As Bitmap = New Bitmap(Original.Width, Original.Height)

#Disable Warning BC42016 ' Conversion de type "Object" en type "Graphics".
                    Dim thumbGraph As Graphics = Graphics.FromImage(thumbImg)
#Enable Warning BC42016 ' Conversion de type "Object" en type "Graphics".

                    ' Clearing to transparent keeps transparent areas of the source transparent.
                    thumbGraph.Clear(Color.Transparent)

                    thumbGraph.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
                    thumbGraph.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
                    thumbGraph.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic

                    Dim imageRectangle As Rectangle = New Rectangle(0, 0, Original.Width, Original.Height)
#Disable Warning BC42016 ' Conversion de type "Object" en type "Rectangle".
                    thumbGraph.DrawImage(Image:=Original, rect:=imageRectangle)
#Enable Warning BC42016 ' Conversion de type "Object" en type "Rectangle".
                    thumbGraph.Dispose()
                    Original.Dispose()
                    Dim FullImg As Bitmap = thumbImg

                    ' The output size follows the header rather than W and H: 57x36 if
                    ' HeadersFolders lists it, otherwise 33x33.
                    If MediafireSDK.C_Header(Of FileHeader).HeadersFolders.Contains(FileHeader) Then
                        ' The abort callback always returns False, so thumbnail generation is
                        ' never cancelled.
                        thumbImg = thumbImg.GetThumbnailImage(57, 36, New Image.GetThumbnailImageAbort(Function() False), IntPtr.Zero)
                        FullImg.Dispose()
                        Return thumbImg
                    Else
                        thumbImg = thumbImg.GetThumnail(33, 33)
                        If thumbImg IsNot FullImg Then FullImg.Dispose()
                        Return thumbImg
                    End If

                Else

                    ' Above 5,000,000 bytes the file is redrawn and reduced to the same fixed
                    ' sizes as the Small branch.
                    If New FileInfo(FileFullPath).Length > 5000000 Then 'More 5MB
                        Dim Original As Bitmap = Image.FromFile(FileFullPath)
                            Dim thumbImg As Bitmap = New Bitmap(Original.Width, Original.Height)

#Disable Warning BC42016 ' Conversion de type "Object" en type "Graphics".
                            Dim thumbGraph As Graphics = Graphics.FromImage(thumbImg)
#Enable Warning BC42016 ' Conversion de type "Object" en type "Graphics".
                        thumbGraph.Clear(Color.Transparent)

                            thumbGraph.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
                            thumbGraph.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
                            thumbGraph.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic

                            Dim imageRectangle As Rectangle = New Rectangle(0, 0, Original.Width, Original.Height)
#Disable Warning BC42016 ' Conversion de type "Object" en type "Rectangle".
                            thumbGraph.DrawImage(Image:=Original, rect:=imageRectangle)
#Enable Warning BC42016 ' Conversion de type "Object" en type "Rectangle".
                            thumbGraph.Dispose()
                            Original.Dispose()
                            Dim FullImg As Bitmap = thumbImg

                            If MediafireSDK.C_Header(Of FileHeader).HeadersFolders.Contains(FileHeader) Then
                            thumbImg = thumbImg.GetThumbnailImage(57, 36, New Image.GetThumbnailImageAbort(Function() False), IntPtr.Zero)
                            FullImg.Dispose()
                            Return thumbImg
                        Else
                            thumbImg = thumbImg.GetThumnail(33, 33)
                            If thumbImg IsNot FullImg Then FullImg.Dispose()
                            Return thumbImg
                        End If
                    Else

                            img = Image.FromFile(FileFullPath)

                        ' GIF animation is started against BT_ChangeView before a bitmap copy is
                        ' reduced to W x H.
                        If Regex.IsMatch(FileExt, C_Extensiones(Of Extension).gif) Then
                            img.GIF_StartAnimationBackground_AutoDispose(Main_Form.BT_ChangeView)
                            Dim gif As Bitmap = img.GIF_ToBitmap
                            gif = gif.GetThumbnailImage(W, H, New Image.GetThumbnailImageAbort(Function() False), IntPtr.Zero)
                            gif = gif.GetThumnail(W, H)
                            Return gif
                        Else
                            Dim Reduced As Image = img.GetThumnail(W, H)
                            If Reduced IsNot img Then img.Dispose()
                            Return Reduced
                        End If

                    End If

                End If



            ElseIf FileExt = C_Extensiones(Of Extension).tga OrElse FileExt = C_Extensiones(Of Extension).cr2 AndAlso FileHeader = C_Header(Of FileHeader)._TIFFa18 Then

                Dim Thumbnail As Image = General.LoadTgaFile(FileFullPath)

                Dim Reduced As Image = Thumbnail.GetThumnail(W, H)
                If Reduced IsNot Thumbnail Then Thumbnail.Dispose()
                Return Reduced

            ElseIf Regex.IsMatch(FileExt, C_Extensiones(Of Extension).psd) AndAlso FileHeader = C_Header(Of FileHeader).Photoshop Then

                Dim PSD_Thumb As Bitmap = PSD.FromFile(FileFullPath)
                Dim Reduced As Image = PSD_Thumb.GetThumnail(W, H)
                If Reduced IsNot PSD_Thumb Then PSD_Thumb.Dispose()
                Return Reduced

            End If

            ' Reached for any extension not handled above.
            Return Nothing

        Else

            Return Nothing

        End If

    End Function

    ''' <summary>
    ''' Opacity is on a 0 to 10 scale, so 5 sets the alpha factor to 0.5. Any error is shown in a
    ''' message box and Nothing is returned.
    ''' </summary>
    Private Shared Function SetImageOpacity(image As Image, opacity As Integer) As Image
        Try
            'create a Bitmap the Size of the original image
#Disable Warning BC42016 ' Conversion de type "Object" en type "Bitmap".
            Dim bmp As Bitmap = New Bitmap(image.Width, image.Height)
#Enable Warning BC42016 ' Conversion de type "Object" en type "Bitmap".
            'create a graphics object from the image
#Disable Warning BC42016 ' Conversion de type "Object" en type "Graphics".
            ' The Using block disposes only the Graphics; the bitmap is returned to the caller.
            Using g As Graphics = Graphics.FromImage(bmp)
#Enable Warning BC42016 ' Conversion de type "Object" en type "Graphics".

                'create a color matrix object
#Disable Warning BC42016 ' Conversion de type "Object" en type "ColorMatrix".
                Dim colormatrix As New ColorMatrix()
#Enable Warning BC42016 ' Conversion de type "Object" en type "ColorMatrix".

                'set the opacity
                colormatrix.Matrix33 = CSng(opacity / 10)


                'create image attributes
#Disable Warning BC42016 ' Conversion de type "Object" en type "ImageAttributes".
                Dim imgAttribute As New ImageAttributes()
#Enable Warning BC42016 ' Conversion de type "Object" en type "ImageAttributes".

                'set the color(opacity) of the image
                imgAttribute.SetColorMatrix(colormatrix, ColorMatrixFlag.[Default], ColorAdjustType.Bitmap)

                'now draw the image
#Disable Warning BC42016 ' Conversion de type "Object" en type "Rectangle".
                ' Draws the whole source into a bitmap of the same size, so only alpha changes.
                g.DrawImage(image, New Rectangle(0, 0, bmp.Width, bmp.Height), 0, 0,
                    image.Width, image.Height, GraphicsUnit.Pixel, imgAttribute)
#Enable Warning BC42016 ' Conversion de type "Object" en type "Rectangle".
            End Using

            Return bmp
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return Nothing
        End Try
    End Function

End Class
