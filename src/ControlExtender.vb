Imports System.ComponentModel

''' <summary>
''' Erwarteter strukturierter Aufbau, z. B.:
'''    Formularklasse
'''        Controlklasse
'''             ControlExtender
''' </summary>
<ProvideProperty("OriginalLocation", GetType(Control))>
<ProvideProperty("OriginalSize", GetType(Control))>
Public Class ControlExtender
    Inherits Component
    Implements IExtenderProvider

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        ' MyClass.New runs the parameterless constructor first. A Nothing container is accepted
        ' and simply not joined.
        MyClass.New()

        If (Not (container) Is Nothing) Then
            container.Add(Me)
        End If

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()

        'Zum Unterstützen der Windows.Forms-Klassen-Compositiondesigner-Unterstützung
        'Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        'Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    'Zum Unterstützen der Windows.Forms-Klassen-Compositiondesigner-Unterstützung
    'ist die folgende Methode erforderlich.
    'Sie können sie mit dem Windows Form-Designer ändern.
    'Verwenden Sie nicht die Codeänderungsmöglichkeit des Editors.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
    End Sub

    'Zum Unterstützen von Klassen-Compositiondesigner zum Definieren von Basisklasse 
    'ist die folgende Methode erforderlich.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes sure the base disposal runs even if disposing components throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As IContainer


    'Wird benötigt, weil die abgeleitete Klasse die Eigenschaft geerbt haben
    'könnte und indirekt auf diese eigenschaftszugreifende Methode zugegriffen
    'werden könnte. Intern auf verwenden.
    Private CtlAutoScrollMinSize As New Hashtable
    Private CtlFont As New Hashtable
    ''' <summary>
    ''' A stored entry keeps a reference to its control until that entry is removed.
    ''' </summary>
    Private CtlLocation As New Hashtable
    Private CtlSize As New Hashtable

    Private _IsInitialized As Boolean
    Public Property IsInitialized() As Boolean
        Get
            Return _IsInitialized
        End Get
        Set(value As Boolean)
            _IsInitialized = value
        End Set
    End Property

    Public Function CanExtend(ByVal [extendee] As Object) As Boolean Implements System.ComponentModel.IExtenderProvider.CanExtend
        ' Control and every derived type qualify. Other objects, including Nothing, give False.
        If (TypeOf [extendee] Is System.Windows.Forms.Control) Then
            Return True
        End If
        Return False
    End Function

    Public Function GetOriginalFont(ByVal control As Control) As Font
        If (CtlFont.ContainsKey(control)) Then
            Return CType(CtlFont(control), Font)
        Else
            Return Nothing
        End If
    End Function
    Public Sub SetOriginalFont(ByVal control As Control, ByVal value As Font)
        ' Passing Nothing deletes the stored font instead of storing an empty entry.
        If IsNothing(value) Then
            CtlFont.Remove(control)
        Else
            CtlFont(control) = value
        End If
    End Sub

    Public Function GetOriginalAutoScrollMinSize(ByVal control As Control) As Drawing.Size
        If (CtlAutoScrollMinSize.ContainsKey(control)) Then
            Return CType(CtlAutoScrollMinSize(control), Drawing.Size)
        Else
            ' For a structure, Nothing is the default Size (0,0), so a missing entry looks the
            ' same as a stored empty size.
            Return Nothing
        End If
    End Function
    Public Sub SetOriginalAutoScrollMinSize(ByVal control As Control, ByVal value As Drawing.Size)
        If value.IsEmpty Then
            CtlAutoScrollMinSize.Remove(control)
        Else
            CtlAutoScrollMinSize(control) = value
        End If
    End Sub

    Public Function GetOriginalLocation(ByVal control As Control) As Drawing.Point
        If (CtlLocation.ContainsKey(control)) Then
            Return CType(CtlLocation(control), Drawing.Point)
        Else
            Return Nothing
        End If
    End Function
    Public Sub SetOriginalLocation(ByVal control As Control, ByVal value As Drawing.Point)
        If value.IsEmpty Then
            CtlLocation.Remove(control)
        Else
            CtlLocation(control) = value
        End If
    End Sub

    Public Function GetOriginalSize(ByVal control As Control) As Drawing.Size
        If (CtlSize.ContainsKey(control)) Then
            Return CType(CtlSize(control), Drawing.Size)
        Else
            Return Nothing
        End If
    End Function
    Public Sub SetOriginalSize(ByVal control As Control, ByVal value As Drawing.Size)
        If value.IsEmpty Then
            CtlSize.Remove(control)
        Else
            CtlSize(control) = value
        End If
    End Sub
End Class
