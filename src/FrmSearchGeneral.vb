''' <summary>
''' Lets the user filter one table of MDset, named by SearchTableName, and pick a row from it. One
''' DataView feeds the grid; Search and View All only change its RowFilter, and OK or a double-click
''' stores the grid's current row in SelectedRow, then closes.
''' </summary>
Public Class FrmSearchGeneral
    ' The row chosen with OK or a double-click; Nothing after Cancel.
    Public SelectedRow As DataRow
    Dim DV As DataView

    Private Sub FrmSearchGeneral_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        DV = New DataView(MDset.Tables(SearchTableName))
        For Each Col As DataColumn In DV.Table.Columns
            CmbSearchBy.Items.Add(Col.ColumnName)
        Next
        ' The table must have at least one column, or setting index 0 throws.
        CmbSearchBy.SelectedIndex = 0
        SetDGVView(DGV)
        DGV.DataSource = DV
        ' This filter is never true, so the grid starts empty until Search or View All.
        DV.RowFilter = "1=0"
    End Sub

    Private Sub CmdSearch_Click(sender As Object, e As EventArgs) Handles CmdSearch.Click
        ' The chosen field's value, as text, equals the Value typed; case does not matter.
        DV.RowFilter = "Convert([" & CmbSearchBy.Text & "], 'System.String')='" & TxtValue.Text.Trim.Replace("'", "''") & "'"
    End Sub

    Private Sub CmdViewAll_Click(sender As Object, e As EventArgs) Handles CmdViewAll.Click
        DV.RowFilter = ""
    End Sub

    Private Sub DGV_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles DGV.CellFormatting
        ' Rows are numbered by their shown position, so row index 0 shows 1.
        If e.ColumnIndex = Sr_No.Index Then e.Value = e.RowIndex + 1
    End Sub

    Private Sub CmdOK_Click(sender As Object, e As EventArgs) Handles CmdOK.Click, DGV.CellDoubleClick
        ' With no current row, SelectedRow keeps its value and the form still closes.
        If DGV.CurrentRow IsNot Nothing Then SelectedRow = CType(DGV.CurrentRow.DataBoundItem, DataRowView).Row
        Me.Close()
    End Sub

    Private Sub CmdCancel_Click(sender As Object, e As EventArgs) Handles CmdCancel.Click
        Me.Close()
    End Sub
End Class
