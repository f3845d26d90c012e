' Subclasses DataGridView so that each click picks the selection mode: column header clicks select
' columns, row header clicks select rows and cell clicks select cells. It also lets an already
' selected row or column be moved by dragging its header. OnMouseDown arms a drag around the press
' point, OnMouseMove starts DoDragDrop once the pointer leaves that area, OnDragOver tracks the
' hovered index and repaints, OnCellPainting draws a red marker there, and OnDragDrop removes and
' reinserts the row or column. These handlers share state through the DragDrop fields, where
' DragDropType is 0 for columns and 1 for rows.
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports System.Data.SqlClient

Namespace MyDataGridView
Friend Class MyDGV
    Inherits DataGridView

    ''' <summary>
    ''' Area centred on the mouse-down point that the pointer must leave before a drag starts;
    ''' Rectangle.Empty means no drag is armed.
    ''' </summary>
    Private DragDropRectangle As Rectangle
    Private DragDropSourceIndex As Integer
    Private DragDropTargetIndex As Integer
    ''' <summary>
    ''' Index under the pointer during a drag, which OnCellPainting marks; -1 means no marker is
    ''' drawn.
    ''' </summary>
    Private DragDropCurrentIndex As Integer = -1
    ''' <summary>
    ''' 0 for a column drag and 1 for a row drag; it is only set when a drag is armed and keeps its
    ''' last value afterwards.
    ''' </summary>
    Private DragDropType As Integer
    ''' <summary>
    ''' The column and its cell values are held across the remove and insert of a column drop, then
    ''' released.
    ''' </summary>
    Private DragDropColumn As DataGridViewColumn
    Private DragDropColumnCellValue() As Object
    ''' <summary>
    ''' Starts in cell selection. AllowDrop is what every drag handler checks first, and built-in
    ''' column reordering is turned off so it cannot compete with the header drag.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.AllowUserToResizeRows = False
        Me.SelectionMode = DataGridViewSelectionMode.CellSelect
        Me.AllowUserToOrderColumns = False
        Me.AllowDrop = True
        ' Setting ColumnCount adds the columns one by one through OnColumnAdded, so all 20 get
        ' programmatic sorting and numbered headers.
        Me.ColumnCount = 20
        Me.RowCount = 40
        Me.Size = New Size(600, 400)
    End Sub

    Protected Overrides Sub OnColumnAdded(ByVal e As DataGridViewColumnEventArgs)
        ' ColumnHeaderSelect cannot be set while any column uses automatic sorting, so every
        ' column is made programmatic before the header click handlers switch to that mode.
        e.Column.SortMode = DataGridViewColumnSortMode.Programmatic
        ' The text comes from the index at the moment of adding, so the third column reads "column
        ' 2"; moved columns keep their text because OnDragDrop carries the header cell along.
        e.Column.HeaderText = "column " & Convert.ToString(e.Column.Index)
        MyBase.OnColumnAdded(e)
    End Sub

    ''' <summary>
    ''' A left click only acts when the grid is not yet in column selection, switching the mode and
    ''' selecting the clicked column; later left clicks are left to the base class. A right click
    ''' replaces the selection with the clicked column only when at most one column is selected, so
    ''' a multi-column selection survives it.
    ''' </summary>
    Protected Overrides Sub OnColumnHeaderMouseClick(ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)
        If e.ColumnIndex > -1 Then
            If e.Button = MouseButtons.Left Then
                If Me.SelectionMode <> DataGridViewSelectionMode.ColumnHeaderSelect Then
                    Me.SelectionMode = DataGridViewSelectionMode.ColumnHeaderSelect
                    Me.Columns(e.ColumnIndex).Selected = True
                End If
            ElseIf e.Button = MouseButtons.Right Then
                If Me.SelectionMode <> DataGridViewSelectionMode.ColumnHeaderSelect Then
                    Me.SelectionMode = DataGridViewSelectionMode.ColumnHeaderSelect
                End If
                If Me.SelectedColumns.Count <= 1 Then
                    Me.ClearSelection()
                    Me.Columns(e.ColumnIndex).Selected = True
                    MessageBox.Show("show column right-click menu")
                Else
                    MessageBox.Show("show column right-click menu")
                End If

            End If
        End If

        MyBase.OnColumnHeaderMouseClick(e)
    End Sub

    ''' <summary>
    ''' Mirrors the column header handler for rows, and also moves the current cell to the first
    ''' cell of the clicked row.
    ''' </summary>
    Protected Overrides Sub OnRowHeaderMouseClick(ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)
        If e.RowIndex > -1 Then
            If e.Button = MouseButtons.Left Then
                If Me.SelectionMode <> DataGridViewSelectionMode.RowHeaderSelect Then
                    Me.SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
                    Me.Rows(e.RowIndex).Selected = True
                    Me.CurrentCell = Me.Item(0, e.RowIndex)
                End If
            ElseIf e.Button = MouseButtons.Right Then
                If Me.SelectionMode <> DataGridViewSelectionMode.RowHeaderSelect Then
                    Me.SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
                End If
                If Me.SelectedRows.Count <= 1 Then
                    Me.ClearSelection()
                    Me.Rows(e.RowIndex).Selected = True
                    Me.CurrentCell = Me.Item(0, e.RowIndex)
                    MessageBox.Show("show row right-click menu")
                Else
                    MessageBox.Show("show row right-click menu")
                End If

            End If
        End If

        MyBase.OnRowHeaderMouseClick(e)
    End Sub

    ''' <summary>
    ''' Only clicks on real cells count, since both indexes must be above -1; header clicks go to
    ''' the two handlers above.
    ''' </summary>
    Protected Overrides Sub OnCellMouseClick(ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)
        If e.RowIndex > -1 AndAlso e.ColumnIndex > -1 Then
            If e.Button = MouseButtons.Left Then
                If Me.SelectionMode <> DataGridViewSelectionMode.CellSelect Then
                    Me.SelectionMode = DataGridViewSelectionMode.CellSelect
                End If
            ElseIf e.Button = MouseButtons.Right Then
                If Me.SelectionMode <> DataGridViewSelectionMode.CellSelect Then
                    Me.SelectionMode = DataGridViewSelectionMode.CellSelect
                End If
                If Me.SelectedCells.Count <= 1 Then
                    Me.ClearSelection()
                    Me.Item(e.ColumnIndex, e.RowIndex).Selected = True
                    Me.CurrentCell = Me.Item(e.ColumnIndex, e.RowIndex)
                    MessageBox.Show("show cell right-click menu")
                Else
                    MessageBox.Show("show cell right-click menu")
                End If
            End If
        End If

        MyBase.OnCellMouseClick(e)
    End Sub
#Region "column and row drag and drop"
    ''' <summary>
    ''' A drag is armed only when the press lands on the header of a row or column that is already
    ''' selected; any other press clears the rectangle so a later move cannot start a drag. The
    ''' top-left corner cell has both indexes at -1 and so clears it.
    ''' </summary>
    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        If Me.AllowDrop Then

            If Me.HitTest(e.X, e.Y).ColumnIndex = -1 AndAlso Me.HitTest(e.X, e.Y).RowIndex > -1 Then
                If Me.Rows(Me.HitTest(e.X, e.Y).RowIndex).Selected Then
                    DragDropType = 1
                    Dim dragSize As Size = SystemInformation.DragSize
                    ' The rectangle is DragSize wide and centred on the press; with a 4 by 4 drag
                    ' size and a press at (100, 50) it spans 98 to 102 and 48 to 52.
                    DragDropRectangle = New Rectangle(New Point(CInt(e.X - dragSize.Width / 2), CInt(e.Y - dragSize.Height / 2)), dragSize)
                    DragDropSourceIndex = Me.HitTest(e.X, e.Y).RowIndex
                Else
                    DragDropRectangle = Rectangle.Empty
                End If
            ElseIf Me.HitTest(e.X, e.Y).ColumnIndex > -1 AndAlso Me.HitTest(e.X, e.Y).RowIndex = -1 Then
                If Me.Columns(Me.HitTest(e.X, e.Y).ColumnIndex).Selected Then
                    DragDropType = 0

                    DragDropSourceIndex = Me.HitTest(e.X, e.Y).ColumnIndex
                    Dim dragSize As Size = SystemInformation.DragSize
                    DragDropRectangle = New Rectangle(New Point(CInt(e.X - dragSize.Width / 2), CInt(e.Y - dragSize.Height / 2)), dragSize)
                Else
                    DragDropRectangle = Rectangle.Empty
                End If

            Else
                DragDropRectangle = Rectangle.Empty
            End If
        Else
            DragDropRectangle = Rectangle.Empty
        End If

        MyBase.OnMouseDown(e)
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
        If Me.AllowDrop Then
            If ((e.Button And MouseButtons.Left) = MouseButtons.Left) Then
                ' DoDragDrop blocks until the drop or cancel, so the lines after it run only once
                ' the drag has ended.
                If DragDropRectangle <> Rectangle.Empty AndAlso Not DragDropRectangle.Contains(e.X, e.Y) Then
                    If DragDropType = 0 Then
                        ' The column or row object itself is the drag data; the row drop reads it
                        ' back with GetData.
                        Me.DoDragDrop(Me.Columns(DragDropSourceIndex), DragDropEffects.Move)
                    ElseIf DragDropType = 1 Then
                        Me.DoDragDrop(Me.Rows(DragDropSourceIndex), DragDropEffects.Move)
                    End If
                    ' The drag is over, dropped or cancelled, so the drop marker goes.
                    DragDropCurrentIndex = -1
                    Me.Invalidate()

                End If
            End If
        End If
        MyBase.OnMouseMove(e)
    End Sub

    ''' <summary>
    ''' Drag coordinates are in screen space, so they are converted to client space before HitTest.
    ''' The grid repaints only when the hovered index changes, and hovering over a header area gives
    ''' -1, which hides the marker.
    ''' </summary>
    Protected Overrides Sub OnDragOver(ByVal e As System.Windows.Forms.DragEventArgs)
        If Me.AllowDrop Then
            ' Move is always offered while AllowDrop is set, which is the effect OnDragDrop then
            ' requires.
            e.Effect = DragDropEffects.Move
            If DragDropType = 0 Then
                Dim currentColumnIndex As Integer = Me.HitTest(Me.PointToClient(New Point(e.X, e.Y)).X, Me.PointToClient(New Point(e.X, e.Y)).Y).ColumnIndex
                If DragDropCurrentIndex <> currentColumnIndex Then
                    DragDropCurrentIndex = currentColumnIndex
                    Me.Invalidate()
                End If
            ElseIf DragDropType = 1 Then
                Dim currentRowIndex As Integer = Me.HitTest(Me.PointToClient(New Point(e.X, e.Y)).X, Me.PointToClient(New Point(e.X, e.Y)).Y).RowIndex
                If DragDropCurrentIndex <> currentRowIndex Then
                    DragDropCurrentIndex = currentRowIndex
                    Me.Invalidate()
                End If
            End If
        End If

        MyBase.OnDragOver(e)
    End Sub

    Protected Overrides Sub OnDragDrop(ByVal drgevent As System.Windows.Forms.DragEventArgs)
        If Me.AllowDrop Then
            If drgevent.Effect = DragDropEffects.Move Then
                Dim pt As Point = Me.PointToClient(New Point(drgevent.X, drgevent.Y))
                If DragDropType = 0 Then
                    DragDropTargetIndex = Me.HitTest(pt.X, pt.Y).ColumnIndex
                    ' The last hovered index must be below the last column, so with 20 columns a
                    ' drop on column 19 does nothing, matching the marker that is never drawn
                    ' there.
                    If DragDropTargetIndex > -1 AndAlso DragDropCurrentIndex < Me.ColumnCount - 1 Then
                        DragDropCurrentIndex = -1
                        DragDropColumn = Me.Columns(DragDropSourceIndex)
                        ' One slot per row; empty cells stay Nothing and are skipped on restore,
                        ' so they stay empty in the reinserted column.
                        ReDim DragDropColumnCellValue(Me.RowCount - 1)
                        For i As Integer = 0 To Me.RowCount - 1

                            If Me.Rows(i).Cells(DragDropSourceIndex).Value IsNot Nothing Then DragDropColumnCellValue(i) = Me.Rows(i).Cells(DragDropSourceIndex).Value
                        Next
                        ' The cell values are copied out before RemoveAt, because removing the
                        ' column discards its cells. A copy of the column, with its width, name
                        ' and type, is inserted in its place.
                        Me.Columns.RemoveAt(DragDropSourceIndex)
                        ' Insert runs after RemoveAt, so indexes past the source have already
                        ' shifted down. Dragging column 2 onto column 5 places it after the column
                        ' originally at 5, while dragging column 5 onto column 2 places it before
                        ' the column originally at 2.
                        Me.Columns.Insert(DragDropTargetIndex, DragDropColumn.Clone())
                        ' The original header cell is put back on the clone, so its header text
                        ' follows it.
                        Me.Columns(DragDropTargetIndex).HeaderCell = DragDropColumn.HeaderCell
                        Me.Columns(DragDropTargetIndex).Selected = True
                        ' Points at row 0 of the moved column, which needs at least one row.
                        Me.CurrentCell = Me.Item(DragDropTargetIndex, 0)
                        For i As Integer = 0 To Me.RowCount - 1

                            If DragDropColumnCellValue(i) IsNot Nothing Then Me.Rows(i).Cells(DragDropTargetIndex).Value = DragDropColumnCellValue(i)
                        Next
                        DragDropColumnCellValue = Nothing
                        DragDropColumn = Nothing
                    End If

                ElseIf DragDropType = 1 Then
                    DragDropTargetIndex = Me.HitTest(pt.X, pt.Y).RowIndex

                    If DragDropTargetIndex > -1 AndAlso DragDropCurrentIndex < Me.RowCount - 1 Then
                        DragDropCurrentIndex = -1
                        ' This is the same row object that is removed on the next line, so once
                        ' out of the grid it can be inserted again; the index shift works as in
                        ' the column case.
                        Dim r As DataGridViewRow = TryCast(drgevent.Data.GetData(GetType(DataGridViewRow)), DataGridViewRow)
                        Me.Rows.RemoveAt(DragDropSourceIndex)
                        Me.Rows.Insert(DragDropTargetIndex, r)
                        Me.Rows(DragDropTargetIndex).Selected = True
                        Me.CurrentCell = Me.Item(0, DragDropTargetIndex)
                    End If
                End If
            End If
        End If

        MyBase.OnDragDrop(drgevent)
    End Sub

    ''' <summary>
    ''' For a column drag, a red line is drawn one pixel left of each cell in the hovered column,
    ''' header included, since only the column index is tested. For a row drag, the line sits one
    ''' pixel above each cell of the hovered row. Neither line is drawn on the last column or row,
    ''' the same limit OnDragDrop applies.
    ''' </summary>
    Protected Overrides Sub OnCellPainting(ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs)
        If DragDropCurrentIndex > -1 Then

            If DragDropType = 0 Then

                If e.ColumnIndex = DragDropCurrentIndex AndAlso DragDropCurrentIndex < Me.ColumnCount - 1 Then
                    Using dropholder As Pen = New Pen(Color.Red, 1)
                        e.Graphics.DrawLine(dropholder, e.CellBounds.Left - 1, e.CellBounds.Top, e.CellBounds.Left - 1, e.CellBounds.Bottom)
                    End Using
                End If
            ElseIf DragDropType = 1 Then

                If e.RowIndex = DragDropCurrentIndex AndAlso DragDropCurrentIndex < Me.RowCount - 1 Then
                    Using dropholder As Pen = New Pen(Color.Red, 1)
                        e.Graphics.DrawLine(dropholder, e.CellBounds.Left, e.CellBounds.Top - 1, e.CellBounds.Right, e.CellBounds.Top - 1)
                    End Using
                End If
            End If
        End If
        MyBase.OnCellPainting(e)
    End Sub

#End Region

End Class
End Namespace
