' Stand-in for ComponentOne C1SuperLabel (not the real library): shows simple HTML text wrapped and raises LinkClicked for <a href>.
Imports System.Collections.Generic
Imports System.Drawing
Imports System.Text.RegularExpressions
Imports System.Windows.Forms

Namespace C1.Win.C1SuperTooltip

    Public Class C1SuperLabelLinkClickedEventArgs
        Inherits EventArgs

        Public Sub New(hRef As String)
            Me.HRef = hRef
        End Sub

        Public ReadOnly Property HRef As String
    End Class

    ''' <summary>
    ''' Understands b/strong, i/em, u, a href, br, p, div, h1-h6, ul/ol/li, tr/td and entities;
    ''' other tags are left out, white space is collapsed as in HTML.
    ''' </summary>
    Public Class C1SuperLabel
        Inherits Control

        Public Event LinkClicked(sender As Object, e As C1SuperLabelLinkClickedEventArgs)

        Private Class Wort
            Public Text As String
            Public Stil As FontStyle
            Public Groesse As Single = 1
            Public Link As String
            Public Umbruch As Integer      ' line feeds before the word
            Public Einzug As Integer
            Public Leerzeichen As Boolean  ' white space before the word
        End Class

        Private Class Kasten
            Public Rechteck As Rectangle
            Public Link As String
        End Class

        Private _woerter As New List(Of Wort)
        Private ReadOnly _kaesten As New List(Of Kasten)

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
        End Sub

        Public Property UseMnemonic As Boolean = True

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            _woerter = Zerlegen(If(Text, ""))
            Invalidate()
        End Sub

        Private Shared Function Zerlegen(html As String) As List(Of Wort)
            Dim liste As New List(Of Wort)
            Dim fett, kursiv, unter, einzug As Integer
            Dim groesse As Single = 1
            Dim link As String = Nothing
            Dim umbruch As Integer = 0
            Dim leer As Boolean = False
            For Each m As Match In Regex.Matches(html, "<(/?)([a-zA-Z0-9]+)([^>]*)>|[^<]+|<")
                If m.Groups(2).Success Then
                    Dim zu As Boolean = m.Groups(1).Value = "/"
                    Dim tag As String = m.Groups(2).Value.ToLowerInvariant()
                    Dim d As Integer = If(zu, -1, 1)
                    ' Only the tags named below have an effect; any other tag, such as img, font
                    ' or span, is dropped and only its text is kept. Tables are not laid out as a
                    ' grid either: a cell adds a space and a row adds a line break. The real
                    ' C1SuperLabel draws images and colours and lays tables out in cells.
                    Select Case tag
                        Case "b", "strong" : fett = Math.Max(0, fett + d)
                        Case "i", "em" : kursiv = Math.Max(0, kursiv + d)
                        Case "u" : unter = Math.Max(0, unter + d)
                        Case "a"
                            If zu Then
                                link = Nothing
                            Else
                                Dim h As Match = Regex.Match(m.Groups(3).Value, "href\s*=\s*[""']*([^""'\s>]*)", RegexOptions.IgnoreCase)
                                link = If(h.Success, h.Groups(1).Value, "")
                            End If
                        Case "br" : umbruch += 1
                        Case "p", "div", "table" : umbruch = Math.Max(umbruch, 2)
                        Case "tr" : umbruch = Math.Max(umbruch, 1)
                        Case "td", "th" : leer = True
                        Case "ul", "ol"
                            einzug = Math.Max(0, einzug + d)
                            umbruch = Math.Max(umbruch, 1)
                        Case "li"
                            umbruch = Math.Max(umbruch, 1)
                            If Not zu Then
                                liste.Add(New Wort With {.Text = "•", .Umbruch = umbruch, .Einzug = einzug})
                                umbruch = 0
                                leer = True
                            End If
                        Case "h1", "h2", "h3", "h4", "h5", "h6"
                            umbruch = Math.Max(umbruch, 2)
                            fett = Math.Max(0, fett + d)
                            groesse = If(zu, 1, 1.6F - 0.1F * (AscW(tag(1)) - AscW("1"c)))
                    End Select
                Else
                    Dim inhalt As String = System.Net.WebUtility.HtmlDecode(m.Value)
                    Dim teile As String() = Regex.Split(inhalt, "[ \t\r\n]+")
                    If inhalt.Length > 0 AndAlso (" " & vbTab & vbCr & vbLf).IndexOf(inhalt(0)) >= 0 Then leer = True
                    For i As Integer = 0 To teile.Length - 1
                        If i > 0 Then leer = True
                        If teile(i).Length = 0 Then Continue For
                        Dim stil As FontStyle = If(fett > 0, FontStyle.Bold, 0) Or If(kursiv > 0, FontStyle.Italic, 0) Or If(unter > 0 OrElse link IsNot Nothing, FontStyle.Underline, 0)
                        liste.Add(New Wort With {.Text = teile(i), .Stil = stil, .Groesse = groesse, .Link = link, .Umbruch = umbruch, .Einzug = einzug, .Leerzeichen = leer AndAlso umbruch = 0})
                        umbruch = 0
                        leer = False
                    Next
                End If
            Next
            Return liste
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            _kaesten.Clear()
            Dim g As Graphics = e.Graphics
            Dim raum As Rectangle = Rectangle.FromLTRB(Padding.Left, Padding.Top, Width - Padding.Right, Height - Padding.Bottom)
            Dim format As StringFormat = StringFormat.GenericTypographic
            Dim x As Integer = raum.Left, y As Integer = raum.Top, zeilenHoehe As Integer = Font.Height
            Dim schriften As New Dictionary(Of String, Font)
            Try
                For Each w As Wort In _woerter
                    Dim schluessel As String = CInt(w.Stil).ToString() & "|" & w.Groesse.ToString()
                    Dim f As Font = Nothing
                    If Not schriften.TryGetValue(schluessel, f) Then
                        f = New Font(Font.FontFamily, Font.Size * w.Groesse, Font.Style Or w.Stil)
                        schriften(schluessel) = f
                    End If
                    Dim breite As Integer = CInt(Math.Ceiling(g.MeasureString(w.Text, f, PointF.Empty, format).Width))
                    Dim abstand As Integer = If(w.Leerzeichen, CInt(Math.Ceiling(f.Size * 0.3)), 0)
                    Dim links As Integer = raum.Left + w.Einzug * 20
                    If w.Umbruch > 0 AndAlso Not (x = raum.Left AndAlso y = raum.Top) Then
                        y += zeilenHoehe + (w.Umbruch - 1) * Font.Height
                        x = links
                        zeilenHoehe = Font.Height
                        abstand = 0
                    ElseIf x + abstand + breite > raum.Right AndAlso x > links Then
                        y += zeilenHoehe
                        x = links
                        zeilenHoehe = Font.Height
                        abstand = 0
                    End If
                    If x < links Then x = links
                    x += abstand
                    zeilenHoehe = Math.Max(zeilenHoehe, f.Height)
                    Dim r As New Rectangle(x, y, breite, f.Height)
                    Using pinsel As New SolidBrush(If(w.Link IsNot Nothing, Color.Blue, ForeColor))
                        g.DrawString(w.Text, f, pinsel, x, y, format)
                    End Using
                    If w.Link IsNot Nothing Then _kaesten.Add(New Kasten With {.Rechteck = r, .Link = w.Link})
                    x += breite
                Next
            Finally
                For Each f As Font In schriften.Values
                    f.Dispose()
                Next
            End Try
        End Sub

        Private Function LinkBei(pt As Point) As String
            For Each k As Kasten In _kaesten
                If k.Rechteck.Contains(pt) Then Return k.Link
            Next
            Return Nothing
        End Function

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Cursor = If(LinkBei(e.Location) Is Nothing, Cursors.Default, Cursors.Hand)
        End Sub

        Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            Dim link As String = LinkBei(e.Location)
            If link IsNot Nothing AndAlso e.Button = MouseButtons.Left Then
                RaiseEvent LinkClicked(Me, New C1SuperLabelLinkClickedEventArgs(link))
            End If
        End Sub

    End Class

End Namespace
