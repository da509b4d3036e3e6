' Draws one bookmark shape per list entry into a bitmap and shows it as the button's background
' image, filling each shape with the colour of its entry's type. BildSetzen disposes the previous
' background image first, so passing Nothing or an empty list leaves the button without an image.
Imports Telerik.WinControls.UI

Public Class AllevanLesezeichenButton
    Inherits System.Windows.Forms.Button
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Cursor = Cursors.Hand
    End Sub

    Private IsHover As Boolean = False


    Public Sub BildSetzen(liste As List(Of GefBU_ALLEVAN.GefaehrdungsZeileLesezeichen))
        NLogger.Log.Trace("")
        Try
            Dim zwischen As Integer = 13
            Dim FarbeZiffer As Drawing.Color = Color.Yellow
            Dim altesBild As Drawing.Image = Me.BackgroundImage
            Me.BackgroundImage = Nothing
            If altesBild IsNot Nothing Then altesBild.Dispose()
            If liste IsNot Nothing AndAlso liste.Count > 0 Then
                Dim start As Integer = 5
                ' The width grows 13 pixels per bookmark after a 5 pixel margin; e.g. 3 bookmarks
                ' give a 44 by 23 bitmap.
                Dim myBitmap As New Drawing.Bitmap(liste.Count * zwischen + start, 23)
                Dim myIndex As Integer = 0
                For Each myLesezeichen As GefaehrdungsZeileLesezeichen In liste
                    Dim FarbePath As New Drawing.SolidBrush(myLesezeichen.Typ.Farbe)
                    Dim FarbeEllips As New Drawing.SolidBrush(FarbeZiffer)
                    Dim Begrenzung As New Drawing.Pen(Drawing.Brushes.DarkGray, 1)
                    Dim myPath As New List(Of Drawing.Point)
                    Dim myG As Drawing.Graphics = Drawing.Graphics.FromImage(myBitmap)
                    Dim xoff As Integer = zwischen * myIndex
                    ' Each shape is an 8 pixel wide, 21 pixel tall outline whose bottom edge is
                    ' notched up to (5, 15) relative to its slot, drawn 13 pixels right of the
                    ' previous one.
                    myPath.Add(New Drawing.Point(1 + xoff + start, 1))
                    myPath.Add(New Drawing.Point(9 + xoff + start, 1))
                    myPath.Add(New Drawing.Point(9 + xoff + start, 22))
                    myPath.Add(New Drawing.Point(5 + xoff + start, 15))
                    myPath.Add(New Drawing.Point(1 + xoff + start, 22))
                    myG.FillPolygon(FarbePath, myPath.ToArray)
                    myG.DrawPolygon(Begrenzung, myPath.ToArray)
                    ' A small dot in the digit colour marks entries whose type has IstVorgabe set.
                    If myLesezeichen.Typ.IstVorgabe = True Then
                        myG.FillEllipse(FarbeEllips, New Drawing.RectangleF(3 + xoff + start, 3, 4, 4))
                    End If
                    myBitmap.MakeTransparent()
                    myG.DrawImage(myBitmap, 0, 0)
                    myG.Dispose()
                    FarbePath.Dispose()
                    FarbeEllips.Dispose()
                    Begrenzung.Dispose()
                    myIndex += 1
                Next

                Me.BackgroundImage = myBitmap
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex)
        End Try


    End Sub


End Class
