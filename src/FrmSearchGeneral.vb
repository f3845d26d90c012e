Public Class FrmSearchGeneral
    ' The row chosen with OK or a double-click; Nothing after Cancel.
    Public SelectedRow As DataRow
    Dim DV As DataView

    Private Sub FrmSearchGeneral_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        DV = New DataView(MDset.Tables(SearchTableName))
        For Each Col As DataColumn In DV.Table.Columns
            CmbClass.Items.Add(Col.ColumnName)
        Next
        CmbClass.SelectedIndex = 0
        SetDGVView(DGV)
        DGV.DataSource = DV
        DV.RowFilter = "1=0"
    End Sub

    Private Sub CmbSearch_Click(sender As Object, e As EventArgs) Handles CmbSearch.Click
        ' The chosen field's value, as text, equals the Value typed; case does not matter.
        DV.RowFilter = "Convert([" & CmbClass.Text & "], 'System.String')='" & TxtFirstName.Text.Trim.Replace("'", "''") & "'"
    End Sub

    Private Sub CmbViewAll_Click(sender As Object, e As EventArgs) Handles CmbViewAll.Click
        DV.RowFilter = ""
    End Sub

    Private Sub DGV_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles DGV.CellFormatting
        If e.ColumnIndex = Sr_No.Index Then e.Value = e.RowIndex + 1
    End Sub

    Private Sub CmbOK_Click(sender As Object, e As EventArgs) Handles CmbOK.Click, DGV.CellDoubleClick
        If DGV.CurrentRow IsNot Nothing Then SelectedRow = CType(DGV.CurrentRow.DataBoundItem, DataRowView).Row
        Me.Close()
    End Sub

    Private Sub CmbCancel_Click(sender As Object, e As EventArgs) Handles CmbCancel.Click
        ' Also closes a modeless form, where the button's DialogResult does not.
        Me.Close()
    End Sub
End Class
