''' <summary>
''' Gives the button colours from the global scheme (Globales.AngewendetesFarbschema) that match its
''' state: the Angesteuert set while it is focused or under the pointer, the Normal set when
''' enabled, and the Inaktiv set when disabled. The colours are applied again on scheme changes, on
''' each WM_PAINT and when the mouse leaves. The IsHover flag ties the mouse handlers to WndProc, so
''' hover colours survive repaints. The button subscribes to the shared FarbschemaGewechselt event
''' and unsubscribes on Disposed, so later scheme changes do not reach a disposed button.
''' </summary>
Public Class AllevanButton

    ''' <summary>
    ''' True between mouse enter and mouse leave; WndProc reads it so that repaints do not replace
    ''' the hover colours with the state colours.
    ''' </summary>
    Dim IsHover As Boolean = False

    Public Sub New()
        ' add any initialization after the InitializeComponent() call.
        InitializeComponent()

        If Not Me.DesignMode Then

            'AddHandler
            AddHandlers()

        End If

        Me.Cursor = Cursors.Hand

    End Sub

    Private Sub AddHandlers()

        AddHandler Globales.FarbschemaGewechselt, AddressOf FarbschemaAnwenden

        ' Enter, Hover and Move all go to the same handler, so the hover colours are restored even
        ' after something else resets them while the pointer stays over the button.
        AddHandler Me.MouseEnter, AddressOf MeMouseHover
        AddHandler Me.MouseHover, AddressOf MeMouseHover
        AddHandler Me.MouseMove, AddressOf MeMouseHover
        AddHandler Me.MouseLeave, AddressOf MeMouseLeave

        AddHandler Me.Disposed, AddressOf MeDisposed

    End Sub

    Private Sub MeDisposed(ByVal sender As Object, ByVal e As EventArgs)

        ' FarbschemaAnwenden has the event's parameters; a relaxed AddressOf would remove nothing.
        RemoveHandler Globales.FarbschemaGewechselt, AddressOf FarbschemaAnwenden

    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

        ' Scheme colours are reapplied before the base class paints, so each repaint reflects the
        ' current Enabled and Focused state and any scheme change.
        If (Not DesignMode) AndAlso m.Msg = Globales.WM_PAINT And (Not IsHover) Then
            Me.FarbschemaAnwenden()

        End If

        MyBase.WndProc(m)

    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub FarbschemaAnwenden(Optional sender As Object = Nothing, Optional e As EventArgs = Nothing)

        If Me.Enabled Then
            If Me.Focused Then
                Me.BackColor = Globales.AngewendetesFarbschema.SchaltflaecheAngesteuert.Hintergrund
                Me.ForeColor = Globales.AngewendetesFarbschema.SchaltflaecheAngesteuert.Vordergrund
                Me.FlatAppearance.BorderColor = Globales.AngewendetesFarbschema.SchaltflaecheAngesteuert.Rahmen
            Else
                Me.BackColor = Globales.AngewendetesFarbschema.SchaltflaecheNormal.Hintergrund
                Me.ForeColor = Globales.AngewendetesFarbschema.SchaltflaecheNormal.Vordergrund
                Me.FlatAppearance.BorderColor = Globales.AngewendetesFarbschema.SchaltflaecheNormal.Rahmen
            End If
        Else
            Me.BackColor = Globales.AngewendetesFarbschema.SchaltflaecheInaktiv.Hintergrund
            Me.ForeColor = Globales.AngewendetesFarbschema.SchaltflaecheInaktiv.Vordergrund
            Me.FlatAppearance.BorderColor = Globales.AngewendetesFarbschema.SchaltflaecheInaktiv.Rahmen
        End If

    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub MeMouseHover()

        IsHover = True

        Me.BackColor = Globales.AngewendetesFarbschema.SchaltflaecheAngesteuert.Hintergrund
        Me.ForeColor = Globales.AngewendetesFarbschema.SchaltflaecheAngesteuert.Vordergrund
        Me.FlatAppearance.BorderColor = Globales.AngewendetesFarbschema.SchaltflaecheAngesteuert.Rahmen

    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub MeMouseLeave()

        IsHover = False

        ' Once hover ends, the colours return to the set for the current enabled or focused state.
        Me.FarbschemaAnwenden()

    End Sub

End Class
