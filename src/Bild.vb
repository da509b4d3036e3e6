''' <summary>
''' Loads, draws, scales and combines System.Drawing images for the rest of the program. The
''' file-based Anzeigen overloads go through the private Ermitteln. It reads either an embedded
''' resource under the "Basisklassen." prefix through AusResource or a file on disk, and returns
''' Nothing for an empty name or a failed load. Other overloads draw onto a Graphics or hand back an
''' image through a ByRef argument, optionally scaled. JoinBitmaps builds a canvas with
''' CreateNewBitmap, fills it through CopyBitmap and saves it to a temp file, while DrawTextAsBitmap
''' and ResizeImage return new bitmaps. Most methods catch and log exceptions through NLogger
''' instead of rethrowing them.
''' </summary>
Public Class Bild

    ''' <summary>
    ''' Loads the named image through Ermitteln, draws it at (x, y) and disposes it, so the caller
    ''' holds no reference afterwards. No placeholder is requested, so a missing file draws nothing.
    ''' </summary>
    Public Shared Sub Anzeigen(ByVal Grafik As Graphics, ByVal x As Integer, ByVal y As Integer, ByVal DateiName As String, Optional ByVal DateiAngabeIstMitPfad As Boolean = False, Optional ByVal ScaleTo96DPI As Boolean = False, Optional ByVal MitFehlermeldung As Boolean = True)
        Dim geladenesBild As System.Drawing.Image
        Dim ex As Exception

        Try
            geladenesBild = Bild.Ermitteln(DateiName, DateiAngabeIstMitPfad, MitFehlermeldung:=MitFehlermeldung)
            If (Not geladenesBild Is Nothing) Then
                Try
                    If ScaleTo96DPI Then
                        ' The DPI factors shrink or enlarge the output. On a 192 DPI surface a
                        ' 100x50 image is drawn at 50x25, because 96/192 = 0.5. On a 96 DPI
                        ' surface it keeps its pixel size.
                        Grafik.DrawImage(geladenesBild, x, y, geladenesBild.Width * (96 / Grafik.DpiX), geladenesBild.Height * (96 / Grafik.DpiY))
                    Else
                        Grafik.DrawImage(geladenesBild, x, y)
                    End If
                Catch ex1 As Exception

                End Try
                ' Reached even when DrawImage fails, because the inner Catch swallows drawing
                ' errors without logging them.
                geladenesBild.Dispose()
            End If
        Catch ex2 As Exception
            ex = ex2
            NLogger.Log.Error(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Draws an image the caller already holds, with the same scaling and silent drawing errors as
    ''' the file overload. The image is not disposed here, so ownership stays with the caller.
    ''' </summary>
    Public Shared Sub Anzeigen(ByVal Grafik As Graphics, ByVal x As Integer, ByVal y As Integer, ByVal Bild As System.Drawing.Image, Optional ByVal DateiAngabeIstMitPfad As Boolean = False, Optional ByVal ScaleTo96DPI As Boolean = False, Optional ByVal MitFehlermeldung As Boolean = True)
        Dim ex As Exception

        Try

            Try
                If ScaleTo96DPI Then
                    Grafik.DrawImage(Bild, x, y, Bild.Width * (96 / Grafik.DpiX), Bild.Height * (96 / Grafik.DpiY))
                Else
                    Grafik.DrawImage(Bild, x, y)
                End If
            Catch ex1 As Exception

            End Try
        Catch ex2 As Exception
            ex = ex2
            NLogger.Log.Error(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Passes True for FehlendesBildPlatzhalterAnzeigen, so a missing file given with its path
    ''' shows the BildFehlt.png resource instead of leaving the box empty.
    ''' </summary>
    Public Shared Sub Anzeigen(ByRef PicBox As PictureBox, ByVal DateiName As String, Optional ByVal DateiAngabeIstMitPfad As Boolean = False, Optional ByVal MitFehlermeldung As Boolean = True)
        Dim geladenesBild As System.Drawing.Image
        Dim ex As Exception
        Try
            geladenesBild = Bild.Ermitteln(DateiName, DateiAngabeIstMitPfad, True, MitFehlermeldung)
            ' Cleared before the check so a failed load leaves an empty box rather than the
            ' previous picture; the previous image itself is not disposed here.
            PicBox.Image = Nothing
            If (Not geladenesBild Is Nothing) Then
                PicBox.Image = geladenesBild
                ' Visibility is only switched on; a failed load does not hide the box.
                PicBox.Visible = True
            End If
        Catch ex1 As Exception
            ex = ex1
            NLogger.Log.Error(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Hands the loaded image back through the ByRef Image, which ends as Nothing when loading
    ''' fails. At a factor of 1 the caller receives and owns the loaded image itself.
    ''' </summary>
    Public Shared Sub Anzeigen(ByRef Image As System.Drawing.Image, ByVal DateiName As String, Optional ByVal DateiAngabeIstMitPfad As Boolean = False, Optional ByVal ZoomFaktor As Single = 1, Optional ByVal MitFehlermeldung As Boolean = True)
        Dim geladenesBild As System.Drawing.Image
        Dim ex As Exception
        Try
            geladenesBild = Bild.Ermitteln(DateiName, DateiAngabeIstMitPfad, MitFehlermeldung:=MitFehlermeldung)
            Image = Nothing
            If (Not geladenesBild Is Nothing) Then
                If (Not (ZoomFaktor = 1)) Then
                    Dim myCallback As System.Drawing.Image.GetThumbnailImageAbort = Nothing
                    ' Example: a factor of 0.5 on a 400x300 image gives a 200x150 thumbnail, and
                    ' CInt rounds fractional sizes. The thumbnail is a separate image, so the
                    ' loaded original is disposed right after.
                    Image = geladenesBild.GetThumbnailImage(CInt(geladenesBild.Width * ZoomFaktor), CInt(geladenesBild.Height * ZoomFaktor), myCallback, IntPtr.Zero)
                    geladenesBild.Dispose()
                Else
                    Image = geladenesBild
                End If
            End If
        Catch ex1 As Exception
            ex = ex1
            NLogger.Log.Error(ex)
        End Try
    End Sub
    ''' <summary>
    ''' The source ThisImage is never disposed here. At a factor of 1, image and ThisImage refer to
    ''' the same object. There is no Try, so a failing thumbnail call reaches the caller.
    ''' </summary>
    Public Shared Sub Anzeigen(ByRef image As System.Drawing.Image, ByVal ThisImage As System.Drawing.Image, Optional ByVal ZoomFaktor As Single = 1)
        If (Not (ZoomFaktor = 1)) Then
            Dim myCallback As System.Drawing.Image.GetThumbnailImageAbort = Nothing
            image = ThisImage.GetThumbnailImage(CInt(ThisImage.Width * ZoomFaktor), CInt(ThisImage.Height * ZoomFaktor), myCallback, IntPtr.Zero)
        Else
            image = ThisImage
        End If
    End Sub
    ''' <summary>
    ''' Looks up "Basisklassen." plus the given name among the executing assembly's manifest
    ''' resources. An unknown name makes the Bitmap construction fail, which ends in the Catch and
    ''' returns Nothing without logging.
    ''' </summary>
    Public Shared Function AusResource(ByVal Bildname As String) As System.Drawing.Image

        Dim Bild As System.Drawing.Image

        Try
            Bild = New System.Drawing.Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Basisklassen." & Bildname))
            ' Tag carries the resource name along with the returned image.
            Bild.Tag = Bildname
        Catch ex As Exception
            Bild = Nothing
        End Try
        Return Bild
    End Function
    ''' <summary>
    ''' Icon counterpart of AusResource with the same prefix and the same Nothing on failure, but
    ''' without setting a Tag.
    ''' </summary>
    Public Shared Function AusResourceIcon(ByVal Bildname As String) As System.Drawing.Icon

        Dim Bild As System.Drawing.Icon

        Try
            Bild = New System.Drawing.Icon(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Basisklassen." & Bildname))
        Catch ex As Exception
            Bild = Nothing
        End Try
        Return Bild
    End Function
    ''' <summary>
    ''' Passing Nothing raises a NullReferenceException, since there is no check or Try.
    ''' </summary>
    Public Shared Sub Löschen(ByRef Image As System.Drawing.Image)
        Image.Dispose()
    End Sub
    ''' <summary>
    ''' DateiAngabeIstMitPfad selects the source: False means a resource name for AusResource, True
    ''' means a file path. FehlendesBildPlatzhalterAnzeigen only affects missing files, not unknown
    ''' resource names.
    ''' </summary>
    Private Shared Function Ermitteln(ByVal DateiName As String, Optional ByVal DateiAngabeIstMitPfad As Boolean = False, Optional ByVal FehlendesBildPlatzhalterAnzeigen As Boolean = False, Optional ByVal MitFehlermeldung As Boolean = True) As System.Drawing.Image
        Dim ImageNew As System.Drawing.Image = Nothing
        Try


            ' Only the exact empty string matches here. A name made of spaces goes to Case Else,
            ' trims to an empty string and then fails as an unknown resource or a missing file.
            Select Case DateiName
                Case ""
                ' Kein Bild!
                Case Else
                    If (DateiAngabeIstMitPfad = False) Then
                        ImageNew = AusResource(DateiName.Trim)
                    Else
                        If (Not My.Computer.FileSystem.FileExists(DateiName.Trim)) Then
                            ' The missing-file dialog is shown here only when MitFehlermeldung
                            ' is set.
                            If MitFehlermeldung Then
                                AuswahlDialog.SingleUse("Die Datei " & DateiName.Trim & vbNewLine & "kann nicht gefunden werden.", MsgBoxStyle.Exclamation, "Bild anzeigen")
                            End If
                            If (FehlendesBildPlatzhalterAnzeigen = True) Then
                                ' The placeholder comes from the resources, so it is not affected
                                ' by the missing file itself.
                                ImageNew = AusResource("BildFehlt.png")
                            Else
                                ImageNew = Nothing
                            End If
                        Else
                            ' Image.FromFile keeps the file open until the returned image is
                            ' disposed.
                            ImageNew = System.Drawing.Image.FromFile(DateiName.Trim)
                        End If
                    End If
            End Select
        Catch ex As Exception
            NLogger.Log.Error(ex)
            ImageNew = Nothing
        End Try
        Return ImageNew
    End Function

    ''' <summary>
    ''' Returns a bitmap filled with backColor. A width or height of zero or less makes the Bitmap
    ''' constructor throw, which is logged and returns Nothing.
    ''' </summary>
    Public Shared Function CreateNewBitmap(ByVal width As Integer, ByVal height As Integer, ByVal backColor As System.Drawing.Color) As Bitmap
        Dim ThisImage As Bitmap
        Try
            ThisImage = New Bitmap(width, height)
            Dim g As System.Drawing.Graphics = Graphics.FromImage(ThisImage)
            g.Clear(backColor)
            g.Save()
            g.Dispose()
            Return ThisImage
        Catch ex As Exception
            NLogger.Log.Error(ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Works in two passes: a throwaway 1x1 bitmap only supplies a Graphics for MeasureString, then
    ''' a bitmap of the measured size receives the text at (0, 0).
    ''' </summary>
    Public Shared Function DrawTextAsBitmap(ByVal text As String,
                                ByVal font As Font,
                                ByVal textColor As Color,
                                ByVal backColor As Color) As Bitmap
        Dim ThisImage As Image = New Bitmap(1, 1)
        Try
            Dim g As Graphics = Graphics.FromImage(ThisImage)
            Dim textSize As SizeF = g.MeasureString(text, font)
            ThisImage.Dispose()
            g.Dispose()

            ' CInt rounds the measured float size, e.g. 52.6 x 18.4 becomes 53 x 18.
            ThisImage = New Bitmap(CInt(textSize.Width), CInt(textSize.Height))
            g = Graphics.FromImage(ThisImage)
            g.Clear(backColor)
            Dim b As Brush = New SolidBrush(textColor)
            g.DrawString(text, font, b, 0, 0)
            g.Save()
            b.Dispose()
            g.Dispose()
        Catch ex As Exception
            NLogger.Log.Error(ex)
            ' On failure the caller gets a transparent 1x1 bitmap instead of Nothing.
            Return CreateNewBitmap(1, 1, Color.Transparent)
        End Try

        Return ThisImage
    End Function

    ''' <summary>
    ''' Stacks the bitmaps vertically, or side by side when joinHorizontal is set, with paddingPx
    ''' gaps between them. Returns the path of the saved temp file, or an empty string after an
    ''' error. The caller deletes the file and disposes the input bitmaps.
    ''' </summary>
    Public Shared Function JoinBitmaps(ByVal imgs As List(Of Bitmap),
                                  Optional ByVal joinHorizontal As Boolean = False,
                                  Optional ByVal alignCentered As Boolean = False,
                                  Optional ByVal paddingPx As Integer = 0,
                                  Optional ByVal paddingColor As Color = Nothing,
                                  Optional ByVal imageFormat As System.Drawing.Imaging.ImageFormat = Nothing
                                  ) As String
        NLogger.Log.Trace("")
        Dim fileName As String = ""

        Try
            Dim height As Integer = 0
            Dim width As Integer = 0

            ' Horizontal sizing example: 100x40 and 50x60 with 10 px padding give width 100 + 50 +
            ' 10 = 160 and height 60; vertical joining swaps the roles.
            For Each img In imgs
                If joinHorizontal Then
                    If (img.Height > height) Then
                        height = img.Height
                    End If
                    width += img.Width
                Else
                    height += img.Height
                    If (img.Width > width) Then
                        width = img.Width
                    End If
                End If
            Next

            If joinHorizontal Then
                ' An empty list yields a zero or negative size here, so CreateNewBitmap returns
                ' Nothing, the later Save fails and the result is the empty string.
                width += (imgs.Count - 1) * paddingPx
            Else
                height += (imgs.Count - 1) * paddingPx
            End If

            ' With the default BMP output the background defaults to white. When a format is given
            ' but no color, it defaults to transparent.
            If imageFormat Is Nothing Then
                imageFormat = System.Drawing.Imaging.ImageFormat.Bmp
                ' Color = Nothing compares against the default Color value, so only an unset or
                ' empty color counts as missing, not Color.Transparent.
                If (paddingColor = Nothing) Then
                    paddingColor = Color.White
                End If
            End If
            If (paddingColor = Nothing) Then
                paddingColor = Color.Transparent
            End If

            Dim joinedImg As Bitmap = CreateNewBitmap(width, height, paddingColor)
            Dim currentOffset As Integer = 0
            For i = 0 To imgs.Count - 1
                Dim img = imgs(i)
                Dim alignOffset As Integer = 0
                If alignCentered Then
                    If joinHorizontal Then
                        ' Centering example: a canvas 61 px high and an image 40 px high give
                        ' Floor(21 / 2) = 10 px from the top.
                        alignOffset = Math.Floor((height - img.Height) / 2)
                    Else
                        alignOffset = Math.Floor((width - img.Width) / 2)
                    End If
                End If

                If joinHorizontal Then
                    CopyBitmap(joinedImg, img, currentOffset, alignOffset)
                Else
                    CopyBitmap(joinedImg, img, alignOffset, currentOffset)
                End If

                ' The offset advances only between images, by the image size plus a padding strip
                ' drawn in paddingColor.
                If i < imgs.Count - 1 Then
                    If joinHorizontal Then
                        currentOffset += img.Width
                    Else
                        currentOffset += img.Height
                    End If

                    If paddingPx > 0 Then
                        Dim pad As Bitmap
                        If joinHorizontal Then
                            pad = CreateNewBitmap(paddingPx, height, paddingColor)
                            CopyBitmap(joinedImg, pad, currentOffset)
                        Else
                            pad = CreateNewBitmap(width, paddingPx, paddingColor)
                            CopyBitmap(joinedImg, pad, 0, currentOffset)
                        End If
                        pad.Dispose()
                        currentOffset += paddingPx
                    End If
                Else
                    currentOffset += img.Height
                End If
            Next

            ' A new GUID gives a unique name in the user's temp folder, with the lowercased format
            ' name as the extension, such as "png" or "bmp".
            fileName = My.Computer.FileSystem.SpecialDirectories.Temp & "\" & System.Guid.NewGuid.ToString & "." & imageFormat.ToString.ToLower
            Try
                ' Removes any file already at that path; errors are ignored so the Save can
                ' proceed.
                My.Computer.FileSystem.DeleteFile(fileName)
            Catch
            End Try
            joinedImg.Save(fileName, imageFormat)
            joinedImg.Dispose()
        Catch ex As Exception
            NLogger.Log.Error(ex)
            Return ""
        End Try

        Return fileName
    End Function

    ''' <summary>
    ''' Copies pixel by pixel with GetPixel and SetPixel, shifted by the offsets. A source pixel
    ''' that falls outside the target throws, which stops the remaining copy and is only logged.
    ''' </summary>
    Private Shared Sub CopyBitmap(ByRef target As Bitmap, ByRef source As Bitmap, Optional ByVal offsetPxX As Integer = 0, Optional ByVal offsetPxY As Integer = 0)
        Try
            For ix = 0 To source.Width - 1
                For iy = 0 To source.Height - 1
                    Dim pixel As Color = source.GetPixel(ix, iy)
                    Dim newPixel As Color
                    If (False AndAlso pixel.A > 0) And pixel.A < 255 Then
                        newPixel = Color.FromArgb(255, pixel.R, pixel.G, pixel.B)
                    Else
                        ' The color is rebuilt from its full ARGB value, so alpha is kept as it
                        ' is.
                        newPixel = Color.FromArgb(pixel.ToArgb())
                    End If
                    target.SetPixel(ix + offsetPxX, iy + offsetPxY, newPixel)
                Next
            Next

        Catch ex As Exception
            NLogger.Log.Error(ex)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Scales img to width x height, then re-encodes the result as JPEG at quality 50 in memory and
    ''' returns the decoded JPEG. The output is therefore lossy and has no alpha channel.
    ''' </summary>
    Public Shared Function ResizeImage(ByVal img As System.Drawing.Image, ByVal width As Integer, ByVal height As Integer) As System.Drawing.Bitmap
        Try
            Dim b As New Bitmap(width, height)
            Dim unkomprimiert As Bitmap = b
            ' Copies the source DPI so the resized bitmap keeps the same resolution metadata.
            b.SetResolution(img.HorizontalResolution, img.VerticalResolution)
            Dim destRect As New Rectangle(0, 0, width, height)
            Using g As Graphics = Graphics.FromImage(b)
                g.CompositingMode = Drawing2D.CompositingMode.SourceCopy
                g.CompositingQuality = Drawing2D.CompositingQuality.HighSpeed
                g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                g.SmoothingMode = Drawing2D.SmoothingMode.HighSpeed
                g.PixelOffsetMode = Drawing2D.PixelOffsetMode.HighSpeed
                Using wrapMode As Imaging.ImageAttributes = New Imaging.ImageAttributes()
                    ' TileFlipXY mirrors the edge pixels for bicubic sampling at the borders,
                    ' which avoids dark or semi-transparent rims.
                    wrapMode.SetWrapMode(Drawing2D.WrapMode.TileFlipXY)
                    g.DrawImage(img, destRect, 0, 0, img.Width, img.Height,
                                GraphicsUnit.Pixel, wrapMode)
                End Using


                ' FirstOrDefault yields Nothing when no JPEG encoder is installed.
                Dim jpgEncoder As Imaging.ImageCodecInfo =
                Imaging.ImageCodecInfo.GetImageEncoders().
                Where(Function(c) c.MimeType = "image/jpeg").
                FirstOrDefault()
                Dim qualityEncoder As Imaging.Encoder = Imaging.Encoder.Quality
                Dim qualityParameter As New Imaging.EncoderParameter _
                    (qualityEncoder, 50)
                Dim encoderParameters As New Imaging.EncoderParameters(1)
                encoderParameters.Param(0) = qualityParameter
                Dim ms As New IO.MemoryStream
                b.Save(ms, jpgEncoder, encoderParameters)
                ' Rewinds the stream so the new Bitmap reads the JPEG from its first byte.
                ms.Position = 0


                ' b now points at the decoded JPEG, while unkomprimiert still holds the first
                ' bitmap so it can be disposed below.
                b = New Bitmap(ms)
            End Using
            unkomprimiert.Dispose()
            Return b
        Catch ex As Exception
            NLogger.Log.Error(ex)
            Return Nothing
        End Try
    End Function
End Class
