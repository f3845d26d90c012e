' Stand-in for the DgvFilterPopup library (DgvFilterPopup.DgvFilterManager): a right click on a
' column header of the managed DataGridView pops a small filter (an editable list of the
' column's values) that sets the RowFilter of the grid's bound DataView or BindingSource. A left
' click still sorts as usual. Text columns match the typed text anywhere (LIKE), other columns
' match the value exactly; the column filters are joined with AND.
Namespace DgvFilterPopup

    Public Class DgvFilterManager
        Private mGrid As DataGridView
        Private ReadOnly mFilters As New Dictionary(Of String, String)
        Private WithEvents mMenu As New ContextMenuStrip
        Private WithEvents mValue As New ToolStripComboBox
        Private WithEvents mApply As New ToolStripMenuItem("Apply filter")
        Private WithEvents mRemove As New ToolStripMenuItem("Remove filter")
        Private WithEvents mRemoveAll As New ToolStripMenuItem("Remove all filters")
        Private mColumn As DataGridViewColumn

        Public Sub New()
            mValue.DropDownStyle = ComboBoxStyle.DropDown
            mValue.Size = New Size(200, 21)
            mMenu.Items.AddRange(New ToolStripItem() {mValue, mApply, New ToolStripSeparator, mRemove, mRemoveAll})
        End Sub

        Public Property DataGridView As DataGridView
            Get
                Return mGrid
            End Get
            Set(ByVal value As DataGridView)
                If mGrid IsNot Nothing Then RemoveHandler mGrid.ColumnHeaderMouseClick, AddressOf Grid_ColumnHeaderMouseClick
                mGrid = value
                mFilters.Clear()
                If mGrid IsNot Nothing Then AddHandler mGrid.ColumnHeaderMouseClick, AddressOf Grid_ColumnHeaderMouseClick
            End Set
        End Property

        Private Sub Grid_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs)
            If e.Button <> MouseButtons.Right OrElse e.ColumnIndex < 0 Then Exit Sub
            mColumn = mGrid.Columns(e.ColumnIndex)

            ' The list offers the column's values in the rows the grid shows now.
            Dim prop As ComponentModel.PropertyDescriptor = BoundProperty()
            If prop Is Nothing Then Exit Sub
            Dim values As New SortedSet(Of String)
            For Each item As Object In BoundList()
                Dim v As Object = prop.GetValue(item)
                If v IsNot Nothing AndAlso v IsNot DBNull.Value Then values.Add(v.ToString)
            Next
            mValue.Items.Clear()
            For Each v As String In values
                mValue.Items.Add(v)
            Next
            mValue.Text = ""
            mRemove.Enabled = mFilters.ContainsKey(mColumn.DataPropertyName)
            mRemoveAll.Enabled = mFilters.Count > 0
            Dim r As Rectangle = mGrid.GetCellDisplayRectangle(e.ColumnIndex, -1, False)
            mMenu.Show(mGrid, New Point(r.Left, r.Bottom))
            mValue.Focus()
        End Sub

        Private Sub mApply_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mApply.Click
            SetColumnFilter(mValue.Text)
        End Sub

        Private Sub mValue_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles mValue.KeyDown
            If e.KeyCode = Keys.Enter Then
                mMenu.Close()
                SetColumnFilter(mValue.Text)
            End If
        End Sub

        Private Sub mRemove_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mRemove.Click
            SetColumnFilter("")
        End Sub

        Private Sub mRemoveAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mRemoveAll.Click
            mFilters.Clear()
            ApplyFilter()
        End Sub

        ' An empty text removes the column's filter.
        Private Sub SetColumnFilter(ByVal text As String)
            Dim name As String = mColumn.DataPropertyName
            Dim col As String = "[" & name.Replace("]", "\]") & "]"
            Dim type As Type = BoundProperty().PropertyType
            If text = "" Then
                mFilters.Remove(name)
            ElseIf type Is GetType(String) Then
                Dim pattern As String = ""
                For Each c As Char In text
                    If "*%[]".IndexOf(c) >= 0 Then pattern &= "[" & c & "]" Else pattern &= c
                Next
                mFilters(name) = col & " LIKE '%" & pattern.Replace("'", "''") & "%'"
            Else
                Dim value As Object
                Try
                    value = Convert.ChangeType(text, type)
                Catch ex As Exception
                    MessageBox.Show("'" & text & "' is not a valid value for " & mColumn.HeaderText & ".", "Filter", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End Try
                If TypeOf value Is Date Then
                    mFilters(name) = col & " = #" & CDate(value).ToString("MM/dd/yyyy HH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "#"
                Else
                    mFilters(name) = col & " = " & Convert.ToString(value, Globalization.CultureInfo.InvariantCulture)
                End If
            End If
            ApplyFilter()
        End Sub

        Private Function BoundList() As Collections.IList
            Return DirectCast(mGrid.BindingContext(mGrid.DataSource, mGrid.DataMember), CurrencyManager).List
        End Function

        Private Function BoundProperty() As ComponentModel.PropertyDescriptor
            If mColumn.DataPropertyName = "" OrElse mGrid.DataSource Is Nothing Then Return Nothing
            Return ListBindingHelper.GetListItemProperties(BoundList()).Find(mColumn.DataPropertyName, True)
        End Function

        Private Sub ApplyFilter()
            Dim filter As String = String.Join(" AND ", mFilters.Values)
            Dim list As Object = BoundList()
            If TypeOf list Is DataView Then
                DirectCast(list, DataView).RowFilter = filter
            ElseIf TypeOf list Is ComponentModel.IBindingListView Then
                DirectCast(list, ComponentModel.IBindingListView).Filter = filter
            End If
        End Sub

    End Class

End Namespace
