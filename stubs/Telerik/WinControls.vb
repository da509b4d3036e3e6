' Stand-in for Telerik UI for WinForms (not the real library): base elements, items and the theme service.
Imports System.ComponentModel
Imports System.IO
Imports System.Reflection

Namespace Telerik.WinControls

    ''' <summary>A light-weight visual part of a control (not a Control itself).</summary>
    Public Class RadElement
        Public Property Name As String = ""
        Public Property Padding As Padding
    End Class

    ''' <summary>The root element of a control; MinSize is kept as the control's minimum size.</summary>
    Public Class RootRadElement
        Inherits RadElement
        Public Property MinSize As Size
    End Class

    ''' <summary>An item shown by a menu; raises Click when chosen.</summary>
    Public Class RadItem
        Inherits RadElement
        Public Property Text As String = ""
        Public Property Font As Font
        Public Event Click As EventHandler

        Friend Sub PerformClick()
            RaiseEvent Click(Me, EventArgs.Empty)
        End Sub
    End Class

    Public Enum GradientStyles
        Solid
    End Enum

    ''' <summary>
    ''' Finds theme packages and keeps the application theme name. The stand-in controls draw
    ''' themselves plainly, so a theme changes nothing on screen and a missing package is no error.
    ''' </summary>
    Public NotInheritable Class ThemeResolutionService
        Private Sub New()
        End Sub

        Public Shared Property ApplicationThemeName As String

        ''' <summary>Looks for a package embedded in the assembly; False when there is none by that name.</summary>
        Public Shared Function LoadPackageResource(assembly As Assembly, resourcePath As String) As Boolean
            If assembly Is Nothing OrElse String.IsNullOrEmpty(resourcePath) Then Return False
            ' Resource names carry the root namespace in front, so a name ending in ".<path>" counts too.
            Dim name = assembly.GetManifestResourceNames().FirstOrDefault(
                Function(n) n = resourcePath OrElse n.EndsWith("." & resourcePath, StringComparison.OrdinalIgnoreCase))
            If name Is Nothing Then Return False
            Using s = assembly.GetManifestResourceStream(name)
                If s Is Nothing OrElse s.Length = 0 Then Return False
            End Using
            Return True
        End Function

        ''' <summary>Looks at a package file; False when the file does not exist or is empty.</summary>
        Public Shared Function LoadPackageFile(filePath As String) As Boolean
            If String.IsNullOrEmpty(filePath) OrElse Not File.Exists(filePath) Then Return False
            Return New FileInfo(filePath).Length > 0
        End Function
    End Class

    ''' <summary>Designer component that owns themes; holds nothing in the stand-in.</summary>
    Public Class RadThemeManager
        Inherits Component
    End Class

    ''' <summary>Base of a theme component, which names its theme.</summary>
    Public MustInherit Class RadThemeComponentBase
        Inherits Component

        Public MustOverride ReadOnly Property ThemeName As String
    End Class

End Namespace

Namespace Telerik.WinControls.Enumerations
    Public Enum WaitingBarStyles
        Indeterminate = 0
        DotsSpinner = 4
    End Enum
End Namespace
