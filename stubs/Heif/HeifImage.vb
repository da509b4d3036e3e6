' Stand-in for FileOnQ.Imaging.Heif (not the real library): decodes the primary image through the system's libheif.so.1 where present, else throws NotSupportedException.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Runtime.InteropServices

Namespace FileOnQ.Imaging.Heif

    Public Class HeifImage
        Implements IDisposable
        Public ReadOnly Property PrimaryImage As HeifPrimaryImage

        Public Sub New(file As String)
            If Not IO.File.Exists(file) Then Throw New FileNotFoundException("HEIF-Datei nicht gefunden.", file)
            PrimaryImage = New HeifPrimaryImage(file)
        End Sub

        ''' <summary>No decoder context is held between calls; a primary image stays usable, as with libheif's handles.</summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class HeifPrimaryImage
        Implements IDisposable
        Private ReadOnly _datei As String
        Private _freigegeben As Boolean

        Friend Sub New(datei As String)
            _datei = datei
        End Sub

        ''' <summary>The decoded picture as a JPEG stream of the given quality (0-100), positioned at its start.</summary>
        Public Function ToStream(quality As Integer) As Stream
            If _freigegeben Then Throw New ObjectDisposedException(NameOf(HeifPrimaryImage))
            Dim ctx, handle, img As IntPtr
            Try
                ' Each call reads and decodes the file with a fresh libheif context and frees it
                ' in Finally, so disposing HeifImage has nothing to release. The library's
                ' HeifImage keeps a native context open until it is disposed.
                ctx = Native.heif_context_alloc()
                Pruefen(Native.heif_context_read_from_file(ctx, _datei, IntPtr.Zero))
                Pruefen(Native.heif_context_get_primary_image_handle(ctx, handle))
                Pruefen(Native.heif_decode_image(handle, img, 1, 11, IntPtr.Zero)) ' RGB colour space, interleaved RGBA
                Dim breite = Native.heif_image_get_width(img, 10), hoehe = Native.heif_image_get_height(img, 10) ' interleaved channel
                Dim schritt As Integer
                Dim ebene = Native.heif_image_get_plane_readonly(img, 10, schritt)
                If ebene = IntPtr.Zero OrElse breite <= 0 OrElse hoehe <= 0 Then Throw New InvalidDataException("HEIF-Bild ohne Bilddaten.")

                Using bmp As New Bitmap(breite, hoehe, PixelFormat.Format32bppArgb)
                    Dim bd = bmp.LockBits(New Rectangle(0, 0, breite, hoehe), ImageLockMode.WriteOnly, PixelFormat.Format32bppArgb)
                    Dim zeile(breite * 4 - 1) As Byte
                    For y = 0 To hoehe - 1
                        Marshal.Copy(ebene + y * schritt, zeile, 0, zeile.Length)
                        For x = 0 To zeile.Length - 4 Step 4 ' RGBA -> BGRA
                            Dim r = zeile(x) : zeile(x) = zeile(x + 2) : zeile(x + 2) = r
                        Next
                        Marshal.Copy(zeile, 0, bd.Scan0 + y * bd.Stride, zeile.Length)
                    Next
                    bmp.UnlockBits(bd)

                    Dim jpeg = ImageCodecInfo.GetImageEncoders().First(Function(c) c.FormatID = ImageFormat.Jpeg.Guid)
                    Dim parameter As New EncoderParameters(1)
                    parameter.Param(0) = New EncoderParameter(Encoder.Quality, CLng(Math.Max(0, Math.Min(100, quality))))
                    Dim ms As New MemoryStream()
                    bmp.Save(ms, jpeg, parameter)
                    ms.Position = 0
                    Return ms
                End Using
            Catch ex As DllNotFoundException
                Throw New NotSupportedException("HEIF-Bilder können hier nicht gelesen werden (libheif.so.1 fehlt).", ex)
            Catch ex As EntryPointNotFoundException
                Throw New NotSupportedException("HEIF-Bilder können hier nicht gelesen werden (libheif.so.1 fehlt).", ex)
            Finally
                If img <> IntPtr.Zero Then Native.heif_image_release(img)
                If handle <> IntPtr.Zero Then Native.heif_image_handle_release(handle)
                If ctx <> IntPtr.Zero Then Native.heif_context_free(ctx)
            End Try
        End Function

        ''' <summary>The returned streams stay readable; only this image can no longer be decoded.</summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Here Dispose only blocks later ToStream calls, because no native image handle is
            ' held between calls, unlike the library's primary image.
            _freigegeben = True
        End Sub

        Private Shared Sub Pruefen(e As Native.HeifError)
            If e.Code <> 0 Then Throw New InvalidDataException("HEIF-Bild nicht lesbar: " & If(e.Message = IntPtr.Zero, "Fehler " & e.Code, Marshal.PtrToStringAnsi(e.Message)))
        End Sub
    End Class

    Friend Module Native
        Private Const Bibliothek As String = "libheif.so.1"

        <StructLayout(LayoutKind.Sequential)>
        Friend Structure HeifError
            Public Code As Integer
            Public Subcode As Integer
            Public Message As IntPtr
        End Structure

        <DllImport(Bibliothek)> Friend Function heif_context_alloc() As IntPtr
        End Function
        <DllImport(Bibliothek)> Friend Sub heif_context_free(ctx As IntPtr)
        End Sub
        <DllImport(Bibliothek, CharSet:=CharSet.Ansi)> Friend Function heif_context_read_from_file(ctx As IntPtr, filename As String, options As IntPtr) As HeifError
        End Function
        <DllImport(Bibliothek)> Friend Function heif_context_get_primary_image_handle(ctx As IntPtr, ByRef handle As IntPtr) As HeifError
        End Function
        <DllImport(Bibliothek)> Friend Function heif_decode_image(handle As IntPtr, ByRef img As IntPtr, colorspace As Integer, chroma As Integer, options As IntPtr) As HeifError
        End Function
        <DllImport(Bibliothek)> Friend Function heif_image_get_width(img As IntPtr, channel As Integer) As Integer
        End Function
        <DllImport(Bibliothek)> Friend Function heif_image_get_height(img As IntPtr, channel As Integer) As Integer
        End Function
        <DllImport(Bibliothek)> Friend Function heif_image_get_plane_readonly(img As IntPtr, channel As Integer, ByRef stride As Integer) As IntPtr
        End Function
        <DllImport(Bibliothek)> Friend Sub heif_image_release(img As IntPtr)
        End Sub
        <DllImport(Bibliothek)> Friend Sub heif_image_handle_release(handle As IntPtr)
        End Sub
    End Module

End Namespace
