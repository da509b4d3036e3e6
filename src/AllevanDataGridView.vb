' Paints custom column headers and row headers for a standard DataGridView and adds row dragging.
' Sorted column headers get a Wingdings glyph at their right edge, and the row-header column is
' painted in the control colour with a centred marker on selected rows. The three mouse overrides
' share the pressed row index, a drag box around the press point and the stored mouse-down
' arguments. OnMouseDown records them, and OnMouseMove starts DoDragDrop once the pointer leaves
' the box. With AllowMultiRowDrag set, the base left mouse-down is held back and replayed in
' OnMouseUp, so the existing selection stays intact when a drag starts.
Imports telerik.WinControls.UI

Public Class AllevanDataGridView
    Inherits System.Windows.Forms.DataGridView
    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub AllevanDataGridView_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles Me.CellPainting
        Try
            ' Column-header cells only. e.Handled is set only when a sort direction exists, so
            ' unsorted headers still go through the grid's default painting afterwards.
            If e.ColumnIndex > -1 And e.RowIndex = -1 Then
                e.Paint(e.CellBounds, DataGridViewPaintParts.Background Or DataGridViewPaintParts.Border Or DataGridViewPaintParts.ContentForeground Or DataGridViewPaintParts.Focus)
                Dim sf As New Drawing.StringFormat
                Dim sortRichtung As New System.Windows.Forms.SortOrder
                sortRichtung = SortOrder.None
                sortRichtung = Me.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection
                If sortRichtung <> SortOrder.None Then
                    e.Paint(e.CellBounds, DataGridViewPaintParts.Background Or DataGridViewPaintParts.Border Or DataGridViewPaintParts.ContentForeground Or DataGridViewPaintParts.Focus)
                    sf.Alignment = StringAlignment.Far
                    sf.LineAlignment = StringAlignment.Center
                    Using glyphFont As New Font("Wingdings", 12, FontStyle.Regular), glyphBrush As New SolidBrush(New GefBU_ALLEVAN.Farbschema(Globales.Farbschemas.ALLEVAN).HauptmenueAktivierbar.Hintergrund)
                        ' Ascending and descending draw two different Wingdings characters,
                        ' right-aligned and vertically centred, in a colour taken from the colour
                        ' scheme object.
                        If sortRichtung = SortOrder.Ascending Then
                            e.Graphics.DrawString("é", glyphFont, glyphBrush, CType(e.CellBounds, RectangleF), sf)
                        Else
                            e.Graphics.DrawString("ê", glyphFont, glyphBrush, CType(e.CellBounds, RectangleF), sf)
                        End If
                    End Using
                    e.Handled = True
                End If
            End If

            ' Row-header column, including the top-left corner cell (-1, -1). Giving the normal
            ' and selection back colours the same control colour keeps selected rows from tinting
            ' their header; the default painting is always suppressed here.
            If e.ColumnIndex = -1 Then
                e.CellStyle.BackColor = SystemColors.Control
                e.CellStyle.SelectionBackColor = SystemColors.Control

                e.Paint(e.CellBounds, DataGridViewPaintParts.Background Or DataGridViewPaintParts.Border Or DataGridViewPaintParts.ContentForeground Or DataGridViewPaintParts.Focus)
                If e.RowIndex > -1 Then
                    ' The marker glyph is drawn only on the headers of selected rows.
                    If Me.Rows(e.RowIndex).Selected Then
                        Using sf As New Drawing.StringFormat, markerFont As New Font("Wingdings", 12, FontStyle.Regular)
                            sf.Alignment = StringAlignment.Center
                            sf.LineAlignment = StringAlignment.Center
                            e.Graphics.DrawString("è", markerFont, Brushes.DarkBlue, CType(e.CellBounds, RectangleF), sf)
                        End Using
                    End If
                End If
                e.Handled = True
            End If
        Catch ex As Exception
            NLogger.Log.Error(ex.Message)
        End Try
    End Sub

#Region "Multirow drag and drop"

    Private _AllowMultiRowDrag As Boolean = False
    Public Property AllowMultiRowDrag As Boolean
        Get
            Return _AllowMultiRowDrag
        End Get
        Set(value As Boolean)
            _AllowMultiRowDrag = value
        End Set
    End Property

    Private dragBoxFromMouseDown As Rectangle
    Private rowIndexFromMouseDown As Integer
    ''' <summary>
    ''' dragBoxFromMouseDown is Rectangle.Empty when no drag can start. lastLeftMouseDownArgs holds
    ''' a left-button press to replay in OnMouseUp, or Nothing after a press outside any row.
    ''' </summary>
    Private lastLeftMouseDownArgs As MouseEventArgs
    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        If (e.Button And MouseButtons.Left) = MouseButtons.Left Then
            ' Get the index of the item the mouse is below.
            rowIndexFromMouseDown = Me.HitTest(e.X, e.Y).RowIndex
            If (rowIndexFromMouseDown <> -1) Then
                ' Remember the point where the mouse down occurred. 
                ' The DragSize indicates the size that the mouse can move 
                ' before a drag event should be started.  
                Dim dragSize As Size = SystemInformation.DragSize

                ' Create a rectangle using the DragSize, with the mouse position being
                ' at the center of the rectangle.
                dragBoxFromMouseDown = New Rectangle(New Point(e.X - (dragSize.Width / 2), e.Y - (dragSize.Height / 2)), dragSize)

                ' Remember for the OnMouseUp method
                lastLeftMouseDownArgs = e

                ' In multi-row mode the base handler is skipped, so the selection is not changed
                ' until OnMouseUp replays this press.
                If AllowMultiRowDrag Then Exit Sub
            Else
                dragBoxFromMouseDown = Rectangle.Empty
                lastLeftMouseDownArgs = Nothing
            End If
        ElseIf (e.Button And MouseButtons.Right) = MouseButtons.Right Then
            ' Store enough information to be able to
            ' auto-select the row which the right mouse
            ' clicked on.
            rowIndexFromMouseDown = Me.HitTest(e.X, e.Y).RowIndex
            If (rowIndexFromMouseDown <> -1) Then
                ' A right click is passed to the base as a left click so that the row under the
                ' pointer gets selected. In multi-row mode an already selected row skips this, so
                ' the current selection is kept.
                lastLeftMouseDownArgs = New MouseEventArgs(Windows.Forms.MouseButtons.Left, e.Clicks, e.X, e.Y, e.Delta)
                If AllowMultiRowDrag AndAlso Me.Rows(rowIndexFromMouseDown).Selected Then Exit Sub
                e = lastLeftMouseDownArgs
            Else
                dragBoxFromMouseDown = Rectangle.Empty
                lastLeftMouseDownArgs = Nothing
            End If
        End If
        MyBase.OnMouseDown(e)
    End Sub

    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        ' Replays the stored press on left release, applying the click selection that OnMouseDown
        ' held back in multi-row mode.
        If (Not lastLeftMouseDownArgs Is Nothing AndAlso (e.Button And MouseButtons.Left) = MouseButtons.Left AndAlso AllowMultiRowDrag) Then
            MyBase.OnMouseDown(lastLeftMouseDownArgs)
        End If
        MyBase.OnMouseUp(e)
    End Sub

    Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
        ' A drag starts only while the left button is held, a row was pressed and the pointer has
        ' left the drag box.
        If ((Not lastLeftMouseDownArgs Is Nothing) AndAlso (e.Button And MouseButtons.Left) = MouseButtons.Left AndAlso (dragBoxFromMouseDown <> Rectangle.Empty) AndAlso Not (dragBoxFromMouseDown.Contains(e.X, e.Y))) Then
            Dim row As DataGridViewRow = Rows(rowIndexFromMouseDown)
            ' Selecting the pressed row first makes it part of SelectedRows in multi-row mode.
            row.Selected = True
            If AllowMultiRowDrag Then
                ' Multi-row mode hands over the whole SelectedRows collection; otherwise only the
                ' single row object is dragged.
                DoDragDrop(SelectedRows, DragDropEffects.Copy Or DragDropEffects.Move)
            Else
                DoDragDrop(row, DragDropEffects.Copy Or DragDropEffects.Move)
            End If
        End If
        MyBase.OnMouseMove(e)
    End Sub
#End Region

  
End Class
