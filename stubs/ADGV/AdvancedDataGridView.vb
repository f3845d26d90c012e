' Stand-in for the Advanced DataGridView control (ADGV.AdvancedDataGridView): a DataGridView whose
' column headers open a menu that sorts (ascending, descending, clear) and filters by value (a
' checked list of the column's distinct values, and clear filter). The menu opens on a right
' click on a header or a click on the arrow at its right edge. The grid only keeps FilterString
' and SortString in BindingSource syntax, e.g. "([col] IN ('a', 'b'))" and "col ASC", and
' raises FilterStringChanged and SortStringChanged; like the original it does not apply them
' itself, the form's handlers set them on the BindingSource or DataView.
Namespace ADGV

    Public Class AdvancedDataGridView
        Inherits DataGridView

        Public Event FilterStringChanged As EventHandler
        Public Event SortStringChanged As EventHandler

        ' False leaves the headers without the menu.
        Public Property AutoGenerateContextFilters As Boolean = True
        ' True lists and filters date values with their time, False by day.
        Public Property DateWithTime As Boolean
        ' True lists and filters date values with their time as well.
        Public Property TimeFilter As Boolean

        Private mFilterString As String = ""
        Private mSortString As String = ""
        ' Per column (DataPropertyName): the filter expression and the checked keys it came from.
        Private ReadOnly mFilters As New Dictionary(Of String, String)
        Private ReadOnly mChecked As New Dictionary(Of String, HashSet(Of String))

        Private Const Blanks As String = "(Blanks)"
        Private Const SelectAllText As String = "(Select All)"
        Private Const ArrowWidth As Integer = 16
        Private WithEvents mMenu As New ContextMenuStrip
        Private WithEvents mSortAsc As New ToolStripMenuItem("Sort Ascending")
        Private WithEvents mSortDesc As New ToolStripMenuItem("Sort Descending")
        Private WithEvents mClearSort As New ToolStripMenuItem("Clear Sort")
        Private WithEvents mClearFilter As New ToolStripMenuItem("Clear Filter")
        Private WithEvents mList As New CheckedListBox
        Private WithEvents mApply As New ToolStripMenuItem("Filter")
        Private mColumn As DataGridViewColumn
        ' The menu's values: list key -> value (Nothing for blanks, a Date for a whole day).
        Private mValues As Dictionary(Of String, Object)
        ' True when the column holds text, so that blanks also match ''.
        Private mTextColumn As Boolean
        Private mLoading As Boolean

        Public Sub New()
            mList.CheckOnClick = True
            mList.IntegralHeight = False
            mList.Size = New Size(200, 160)
            Dim host As New ToolStripControlHost(mList)
            host.AutoSize = False
            host.Size = mList.Size
            mMenu.Items.AddRange(New ToolStripItem() {mSortAsc, mSortDesc, mClearSort, New ToolStripSeparator, mClearFilter, New ToolStripSeparator, host, mApply})
        End Sub

        Public ReadOnly Property FilterString As String
            Get
                Return mFilterString
            End Get
        End Property

        Public ReadOnly Property SortString As String
            Get
                Return mSortString
            End Get
        End Property

        ' Header clicks open the menu, so the grid does not sort by itself.
        Protected Overrides Sub OnColumnAdded(ByVal e As DataGridViewColumnEventArgs)
            If e.Column.SortMode = DataGridViewColumnSortMode.Automatic Then e.Column.SortMode = DataGridViewColumnSortMode.Programmatic
            MyBase.OnColumnAdded(e)
        End Sub

        ' A new data source starts unfiltered: the filters kept so far name the old source's columns.
        Protected Overrides Sub OnDataSourceChanged(ByVal e As EventArgs)
            MyBase.OnDataSourceChanged(e)
            If mFilters.Count > 0 Then
                mFilters.Clear()
                mChecked.Clear()
                UpdateFilterString()
            End If
        End Sub

        ' Draws the menu arrow on each column header; blue when the column is filtered.
        Protected Overrides Sub OnCellPainting(ByVal e As DataGridViewCellPaintingEventArgs)
            MyBase.OnCellPainting(e)
            If e.Handled OrElse e.RowIndex <> -1 OrElse e.ColumnIndex < 0 OrElse Not AutoGenerateContextFilters Then Exit Sub
            e.Paint(e.ClipBounds, DataGridViewPaintParts.All)
            Dim x As Integer = e.CellBounds.Right - ArrowWidth + 3
            Dim y As Integer = e.CellBounds.Top + e.CellBounds.Height \ 2 - 2
            Dim arrowColor As Color = If(mFilters.ContainsKey(ColumnKey(Columns(e.ColumnIndex))), Color.Blue, Color.DimGray)
            Using b As New SolidBrush(arrowColor)
                e.Graphics.FillPolygon(b, New Point() {New Point(x, y), New Point(x + 9, y), New Point(x + 4, y + 5)})
            End Using
            e.Handled = True
        End Sub

        Protected Overrides Sub OnColumnHeaderMouseClick(ByVal e As DataGridViewCellMouseEventArgs)
            MyBase.OnColumnHeaderMouseClick(e)
            If Not AutoGenerateContextFilters OrElse e.ColumnIndex < 0 Then Exit Sub
            Dim r As Rectangle = GetCellDisplayRectangle(e.ColumnIndex, -1, False)
            If e.Button = MouseButtons.Right OrElse (e.Button = MouseButtons.Left AndAlso e.X >= r.Width - ArrowWidth) Then
                ShowMenu(Columns(e.ColumnIndex), New Point(r.Left, r.Bottom))
            End If
        End Sub

        Private Function ColumnKey(ByVal col As DataGridViewColumn) As String
            Return If(col.DataPropertyName <> "", col.DataPropertyName, col.Name)
        End Function

        Private Sub ShowMenu(ByVal col As DataGridViewColumn, ByVal at As Point)
            mColumn = col
            Dim key As String = ColumnKey(col)
            mValues = DistinctValues(col)
            mLoading = True
            mList.Items.Clear()
            mList.Items.Add(SelectAllText, False)
            Dim allChecked As Boolean = True
            For Each k As String In mValues.Keys
                Dim isChecked As Boolean = Not mChecked.ContainsKey(key) OrElse mChecked(key).Contains(k)
                mList.Items.Add(k, isChecked)
                If Not isChecked Then allChecked = False
            Next
            mList.SetItemChecked(0, allChecked)
            mLoading = False
            mClearFilter.Enabled = mFilters.ContainsKey(key)
            mMenu.Show(Me, at)
        End Sub

        ' The distinct values of the column in all rows of the bound data, whatever the filter,
        ' so that values filtered out can be checked again. Sorted, blanks last.
        Private Function DistinctValues(ByVal col As DataGridViewColumn) As Dictionary(Of String, Object)
            Dim found As New SortedDictionary(Of Object, String)
            Dim hasBlank As Boolean = False
            Dim rows As New List(Of Object)
            mTextColumn = False
            If DataSource IsNot Nothing AndAlso col.DataPropertyName <> "" Then
                Dim list As Object = DirectCast(BindingContext(DataSource, DataMember), CurrencyManager).List
                If TypeOf list Is BindingSource Then list = DirectCast(list, BindingSource).List
                If TypeOf list Is DataView Then list = New DataView(DirectCast(list, DataView).Table)
                Dim prop As ComponentModel.PropertyDescriptor = ListBindingHelper.GetListItemProperties(list).Find(col.DataPropertyName, True)
                If prop IsNot Nothing Then
                    For Each item As Object In DirectCast(list, Collections.IList)
                        rows.Add(prop.GetValue(item))
                    Next
                    mTextColumn = prop.PropertyType Is GetType(String)
                End If
            Else
                For Each rw As DataGridViewRow In Me.Rows
                    If Not rw.IsNewRow Then rows.Add(rw.Cells(col.Index).Value)
                Next
            End If
            For Each v As Object In rows
                If TypeOf v Is String Then mTextColumn = True
                If v Is Nothing OrElse v Is DBNull.Value OrElse (TypeOf v Is String AndAlso v = "") Then
                    hasBlank = True
                Else
                    If TypeOf v Is Date AndAlso Not (DateWithTime OrElse TimeFilter) Then v = CDate(v).Date
                    If Not found.ContainsKey(v) Then found.Add(v, ValueText(v))
                End If
            Next
            Dim result As New Dictionary(Of String, Object)
            For Each kv As KeyValuePair(Of Object, String) In found
                If Not result.ContainsKey(kv.Value) Then result.Add(kv.Value, kv.Key)
            Next
            If hasBlank Then result.Add(Blanks, Nothing)
            Return result
        End Function

        Private Function ValueText(ByVal v As Object) As String
            If TypeOf v Is Date AndAlso Not (DateWithTime OrElse TimeFilter) Then Return CDate(v).ToShortDateString
            Return v.ToString
        End Function

        Private Sub mList_ItemCheck(ByVal sender As Object, ByVal e As ItemCheckEventArgs) Handles mList.ItemCheck
            If e.Index = 0 AndAlso Not mLoading Then
                For i As Integer = 1 To mList.Items.Count - 1
                    mList.SetItemChecked(i, e.NewValue = CheckState.Checked)
                Next
            End If
        End Sub

        Private Sub mSortAsc_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mSortAsc.Click
            SetSort(SortOrder.Ascending)
        End Sub

        Private Sub mSortDesc_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mSortDesc.Click
            SetSort(SortOrder.Descending)
        End Sub

        Private Sub mClearSort_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mClearSort.Click
            SetSort(SortOrder.None)
        End Sub

        Private Sub SetSort(ByVal order As SortOrder)
            For Each c As DataGridViewColumn In Columns
                c.HeaderCell.SortGlyphDirection = SortOrder.None
            Next
            Dim s As String = ""
            If order <> SortOrder.None Then
                mColumn.HeaderCell.SortGlyphDirection = order
                ' A plain name is left without brackets: Mono's BindingSource.Sort does not take them.
                Dim name As String = ColumnKey(mColumn)
                If Not System.Text.RegularExpressions.Regex.IsMatch(name, "^\w+$") Then name = "[" & name.Replace("]", "\]") & "]"
                s = name & If(order = SortOrder.Ascending, " ASC", " DESC")
            End If
            If s <> mSortString Then
                mSortString = s
                RaiseEvent SortStringChanged(Me, EventArgs.Empty)
            End If
        End Sub

        Private Sub mClearFilter_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mClearFilter.Click
            mFilters.Remove(ColumnKey(mColumn))
            mChecked.Remove(ColumnKey(mColumn))
            UpdateFilterString()
        End Sub

        ' All values checked removes the column's filter; none checked changes nothing.
        Private Sub mApply_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mApply.Click
            Dim key As String = ColumnKey(mColumn)
            Dim col As String = "[" & key.Replace("]", "\]") & "]"
            Dim picked As New HashSet(Of String)
            For i As Integer = 1 To mList.Items.Count - 1
                If mList.GetItemChecked(i) Then picked.Add(mList.Items(i))
            Next
            If picked.Count = 0 Then Exit Sub
            If picked.Count = mValues.Count Then
                mFilters.Remove(key)
                mChecked.Remove(key)
            Else
                Dim literals As New List(Of String)
                Dim parts As New List(Of String)
                For Each k As String In picked
                    Dim v As Object = mValues(k)
                    If v Is Nothing Then
                        parts.Add(col & " IS NULL")
                        If mTextColumn Then literals.Add("''")
                    ElseIf TypeOf v Is Date AndAlso Not (DateWithTime OrElse TimeFilter) Then
                        parts.Add("(" & col & " >= " & Literal(v) & " AND " & col & " < " & Literal(CDate(v).AddDays(1)) & ")")
                    Else
                        literals.Add(Literal(v))
                    End If
                Next
                If literals.Count > 0 Then parts.Insert(0, col & " IN (" & String.Join(", ", literals) & ")")
                mFilters(key) = "(" & String.Join(" OR ", parts) & ")"
                mChecked(key) = picked
            End If
            UpdateFilterString()
        End Sub

        Private Function Literal(ByVal v As Object) As String
            Dim inv As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
            If TypeOf v Is Date Then Return "#" & CDate(v).ToString("MM/dd/yyyy HH:mm:ss", inv) & "#"
            If TypeOf v Is Double OrElse TypeOf v Is Single Then Return DirectCast(v, IFormattable).ToString("R", inv)
            If TypeOf v Is Boolean OrElse TypeOf v Is Decimal OrElse (TypeOf v Is IConvertible AndAlso IsNumeric(v) AndAlso Not TypeOf v Is String) Then Return Convert.ToString(v, inv)
            Return "'" & v.ToString.Replace("'", "''") & "'"
        End Function

        Private Sub UpdateFilterString()
            Dim s As String = String.Join(" AND ", mFilters.Values)
            Invalidate()
            If s <> mFilterString Then
                mFilterString = s
                RaiseEvent FilterStringChanged(Me, EventArgs.Empty)
            End If
        End Sub

    End Class

End Namespace
