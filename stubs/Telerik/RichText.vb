' Stand-in for Telerik UI for WinForms (not the real library): rich text editor and HTML-to-text conversion.
Imports System.Net
Imports System.Text.RegularExpressions

Namespace Telerik.WinControls.UI

    ''' <summary>Holds a text given as HTML; GetPlainText gives it without markup.</summary>
    Public Class RadRichTextEditor
        Inherits RadControl

        Public Function GetPlainText() As String
            Return HtmlText.ToPlainText(Text)
        End Function
    End Class

    Friend Module HtmlText
        ''' <summary>Line breaks for br and block ends, tags removed, entities decoded.</summary>
        Function ToPlainText(html As String) As String
            If String.IsNullOrEmpty(html) Then Return ""
            Dim s = Regex.Replace(html, "\s+", " ")
            s = Regex.Replace(s, "<\s*(br|/p|/div|/li|/h[1-6]|/tr|/ul|/ol)\b[^>]*>", vbLf, RegexOptions.IgnoreCase)
            s = Regex.Replace(s, "<\s*li\b[^>]*>", "• ", RegexOptions.IgnoreCase)
            s = Regex.Replace(s, "<[^>]*>", "")
            s = WebUtility.HtmlDecode(s)
            Dim zeilen = s.Split(ChrW(10)).Select(Function(z) z.Trim())
            s = Regex.Replace(String.Join(vbLf, zeilen), "\n{3,}", vbLf & vbLf)
            Return s.Trim().Replace(vbLf, Environment.NewLine)
        End Function

        ''' <summary>True for text the Telerik controls treat as HTML-like markup.</summary>
        Function IsHtml(text As String) As Boolean
            Return text IsNot Nothing AndAlso text.TrimStart().StartsWith("<html>", StringComparison.OrdinalIgnoreCase)
        End Function
    End Module

End Namespace
