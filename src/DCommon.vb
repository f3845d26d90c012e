Imports System.Data.OleDb
Imports DocumentFormat.OpenXml.Packaging
Imports DocumentFormat.OpenXml.Spreadsheet

''' <summary>
''' The program's one database connection and the helpers that every form uses to read and write
''' through it.
''' </summary>
Module DCommon
    ''' <summary>
    ''' Every helper below shares this connection. GenerateConStr repoints it, and ExecuteQuery
    ''' opens it only for its own call. The data adapters in OpenDataTable and UpdateDataTable open
    ''' a closed connection themselves and close it again, so reads work without ConOpen.
    ''' </summary>
    Public DBConn As New OleDbConnection

    ''' <summary>
    ''' The connection is closed first because an OleDbConnection refuses a new connection string
    ''' while it is open. A DBType of exactly "SQL" gives a catalog on the configured SQL Server
    ''' with Windows login. Any other value treats DBName as the path of a Jet file, as FrmLogin's
    ''' "Access" does.
    ''' </summary>
    Public Function GenerateConStr(ByVal DBName As String, ByVal DBType As String) As String
        If DBConn.State <> ConnectionState.Closed Then DBConn.Close()
        If DBType = "SQL" Then
            DBConn.ConnectionString = "Provider=SQLOLEDB;Data Source=" & My.Settings.SQLServer & ";Initial Catalog=" & DBName & ";Integrated Security=SSPI"
        Else
            DBConn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DBName
        End If
        Return DBConn.ConnectionString
    End Function

    Public Sub ConOpen()
        If DBConn.State = ConnectionState.Closed Then DBConn.Open()
    End Sub

    Public Sub conClose()
        If DBConn.State <> ConnectionState.Closed Then DBConn.Close()
    End Sub

    ''' <summary>
    ''' Returns the same DataSet it was given, now holding the table.
    ''' </summary>
    Public Function OpenDataSet(ByVal TableName As String, ByVal SqlStr As String, ByVal DSet As DataSet) As DataSet
        OpenDataTable(TableName, SqlStr, DSet)
        Return DSet
    End Function

    ''' <summary>
    ''' AddWithKey brings in the primary key and the column rules from the source. The loop then
    ''' lifts the not-null and read-only rules, so forms can leave fields empty or write key columns
    ''' before saving. A same-named table already in DSet is removed first, because a DataSet cannot
    ''' hold two tables with one name.
    ''' </summary>
    Public Function OpenDataTable(ByVal TableName As String, ByVal SqlStr As String, Optional ByVal DSet As DataSet = Nothing) As DataTable
        Dim DT As New DataTable(TableName)
        Dim DA As New OleDbDataAdapter(New OleDbCommand(SqlStr, DBConn))
        DA.MissingSchemaAction = MissingSchemaAction.AddWithKey
        DA.Fill(DT)
        For Each DC As DataColumn In DT.Columns
            DC.AllowDBNull = True
            DC.ReadOnly = False
        Next
        If DSet IsNot Nothing Then
            If DSet.Tables.Contains(TableName) Then DSet.Tables.Remove(TableName)
            DSet.Tables.Add(DT)
        End If
        Return DT
    End Function

    ''' <summary>
    ''' When the connection is already open, the command runs on it and leaves it open. Otherwise
    ''' the connection is opened for this one command and closed in Finally, even when the command
    ''' fails. Returns the number of rows affected.
    ''' </summary>
    Public Function ExecuteQuery(ByVal SqlStr As String) As Long
        Dim Cmd As New OleDbCommand(SqlStr, DBConn)
        If DBConn.State = ConnectionState.Open Then Return Cmd.ExecuteNonQuery()
        Try
            ConOpen()
            Return Cmd.ExecuteNonQuery()
        Finally
            conClose()
        End Try
    End Function

    ''' <summary>
    ''' Returns the number of rows written, or 0 without touching the database when nothing changed.
    ''' SqlStr defaults to a select of the table named like DT, and it must contain " from " with
    ''' spaces, because everything from there on is kept.
    ''' </summary>
    Public Function UpdateDataTable(ByVal DT As DataTable, Optional ByVal SqlStr As String = "") As Long
        If SqlStr = "" Then SqlStr = "Select * from " & DT.TableName
        If DT.GetChanges() Is Nothing Then Return 0
        Dim Target As New DataTable
        Dim DA As New OleDbDataAdapter(New OleDbCommand(SqlStr, DBConn))
        DA.FillSchema(Target, SchemaType.Source)
        Dim Cols As String = ""
        For Each DC As DataColumn In DT.Columns
            ' Only columns that the database table has and that are not computed go into the
            ' select, so helper columns from AddField_InDataSet stay out of the commands. At least
            ' one column must match, because Substring(1) below strips a leading comma.
            If Target.Columns.Contains(DC.ColumnName) And DC.Expression = "" Then Cols &= ",[" & DC.ColumnName & "]"
        Next
        ' For example, DT with ID, Name and a computed Total, over a table with ID and Name, gives
        ' ",[ID],[Name]". With SqlStr "Select * from Item", that becomes "Select [ID],[Name] from
        ' Item".
        DA.SelectCommand.CommandText = "Select " & Cols.Substring(1) & SqlStr.Substring(SqlStr.IndexOf(" from ", StringComparison.OrdinalIgnoreCase))
        ' The builder derives the insert, update and delete commands from this select and its key.
        ' The brackets quote names that contain spaces.
        Dim CB As New OleDbCommandBuilder(DA)
        CB.QuotePrefix = "["
        CB.QuoteSuffix = "]"
        Return DA.Update(DT)
    End Function

    ''' <summary>
    ''' Adds up the rows written for each table, and each table is written with the select built
    ''' from its own name.
    ''' </summary>
    Public Function UpdateDataSet(ByVal DSet As DataSet, Optional ByVal SqlStr As String = "", Optional ByVal TableName As String = "", Optional ByVal ShowMsg As Boolean = True) As Long
        For Each DT As DataTable In DSet.Tables
            UpdateDataSet += UpdateDataTable(DT)
        Next
    End Function

    ''' <summary>
    ''' Max over no rows is NULL, so the first number is 1. Otherwise the result is the highest
    ''' value plus one; for example, 41 gives 42.
    ''' </summary>
    Public Function GetNextAutoNo(ByVal TableName As String, ByVal ColumnName As String, Optional ByVal Criteria As String = "") As Long
        Dim Value As Object = OpenDataTable(TableName, "Select Max([" & ColumnName & "]) from " & TableName & IIf(Criteria = "", "", " where " & Criteria)).Rows(0)(0)
        If IsDBNull(Value) Then Return 1
        Return CLng(Value) + 1
    End Function

    ''' <summary>
    ''' Count of a column skips NULLs, so only matching rows where ColumnName has a value are
    ''' counted.
    ''' </summary>
    Public Function FindRecord(ByVal TableName As String, ByVal ColumnName As String, ByVal Criteria As String) As Long
        Return CLng(OpenDataTable(TableName, "Select Count([" & ColumnName & "]) from " & TableName & " where " & Criteria).Rows(0)(0))
    End Function

    ''' <summary>
    ''' Deletes in the database first, then removes the same rows from the copy in MDset, so
    ''' Criteria must work both as an SQL where clause and as a DataTable filter. AcceptChanges
    ''' drops the deleted rows so that a later update does not send them again. The function returns
    ''' True in every case.
    ''' </summary>
    Public Function DeleteRecord(ByVal TableName As String, ByVal Criteria As String) As Boolean
        ExecuteQuery("Delete from " & TableName & " where " & Criteria)
        If MDset.Tables.Contains(TableName) Then
            For Each DR As DataRow In MDset.Tables(TableName).Select(Criteria)
                DR.Delete()
            Next
            MDset.Tables(TableName).AcceptChanges()
        End If
        Return True
    End Function

    ''' <summary>
    ''' An empty string means no row matches Criteria, so the record is free to change.
    ''' </summary>
    Public Function OpenDataTableDeleteEdit(ByVal TableName As String, ByVal Criteria As String) As String
        If OpenDataTable(TableName, "Select * from " & TableName & " where " & Criteria).Rows.Count = 0 Then Return ""
        Return "This record is in use in " & TableName & ", so it cannot be edited or deleted."
    End Function

    Public Function FillCombo(ByVal TableName As String, ByVal ValueColumn As String, ByVal TextColumn As String, Optional ByVal Criteria As String = "") As DataSet
        Dim DSet As New DataSet
        OpenDataSet(TableName, "Select [" & ValueColumn & "], [" & TextColumn & "] from " & TableName & IIf(Criteria = "", "", " where " & Criteria) & " order by [" & TextColumn & "]", DSet)
        Return DSet
    End Function

    ''' <summary>
    ''' Returns False only when a column with exactly this name, case included, already exists.
    ''' Short type names get the System prefix, so "Int32" becomes "System.Int32". A DefaultValue
    ''' that is Nothing or an empty string sets no default.
    ''' </summary>
    Public Function AddField_InDataSet(ByVal DT As DataTable, ByVal FieldName As String, ByVal TypeName As String, Optional ByVal DefaultValue As Object = "", Optional ByVal Expression As String = "") As Boolean
        If DT.Columns.Contains(FieldName) AndAlso DT.Columns(FieldName).ColumnName = FieldName Then Return False
        If Not TypeName.Contains(".") Then TypeName = "System." & TypeName
        Dim DC As New DataColumn(FieldName, Type.GetType(TypeName))
        If DefaultValue IsNot Nothing AndAlso DefaultValue.ToString <> "" Then DC.DefaultValue = DefaultValue
        If Expression <> "" Then DC.Expression = Expression
        DT.Columns.Add(DC)
        Return True
    End Function

    ''' <summary>
    ''' The control shows a live DataView of the current rows, so later changes to DT that pass
    ''' Criteria appear without rebinding.
    ''' </summary>
    Public Sub Fill_ListOrCombo_Box(ByVal Ctl As ListControl, ByVal DT As DataTable, ByVal ValueMember As String, ByVal DisplayMember As String, ByVal Criteria As String, ByVal Sort As String)
        Ctl.DataSource = New DataView(DT, Criteria, Sort, DataViewRowState.CurrentRows)
        Ctl.ValueMember = ValueMember
        Ctl.DisplayMember = DisplayMember
    End Sub

    Public Sub FillCheckedListBox(ByVal DT As DataTable, ByVal Clb As CheckedListBox, ByVal ValueField As String, ByVal DisplayField As String, ByVal Sort As String, ByVal Criteria As String)
        Clb.Items.Clear()
        For Each DRV As DataRowView In New DataView(DT, Criteria, Sort, DataViewRowState.CurrentRows)
            Clb.Items.Add(DRV)
        Next
        Clb.ValueMember = ValueField
        Clb.DisplayMember = DisplayField
    End Sub

    Public Sub AddComboBoxIn_DataGridView(ByVal DSet As DataSet, ByVal DGV As DataGridView, ByVal TableName As String, ByVal ColumnName As String, ByVal DisplayMember As String, ByVal ValueMember As String, ByVal DataProperty As String, ByVal Criteria As String, ByVal ReplaceColumn As String)
        Dim Cmb As New DataGridViewComboBoxColumn
        Cmb.Name = ColumnName
        Cmb.HeaderText = ColumnName
        ' The choices are the TableName rows that pass Criteria, sorted by display text. Each cell
        ' stores its choice's ValueMember in the grid's DataProperty field.
        Cmb.DataSource = New DataView(DSet.Tables(TableName), Criteria, DisplayMember, DataViewRowState.CurrentRows)
        Cmb.DisplayMember = DisplayMember
        Cmb.ValueMember = ValueMember
        Cmb.DataPropertyName = DataProperty
        ' The new column takes ReplaceColumn's place when that column exists; otherwise it is
        ' added at the end.
        Dim Index As Integer = DGV.Columns.Count
        If DGV.Columns.Contains(ReplaceColumn) Then
            Index = DGV.Columns(ReplaceColumn).Index
            DGV.Columns.Remove(ReplaceColumn)
        End If
        DGV.Columns.Insert(Index, Cmb)
    End Sub

    ''' <summary>Asks where to save, then writes the grid's visible columns and rows as a workbook.</summary>
    Public Sub Export_To_Xls(ByVal DGV As DataGridView, ByVal OpenAfter As Boolean)
        Dim Sfd As New SaveFileDialog With {.Filter = "Excel Workbook (*.xlsx)|*.xlsx", .InitialDirectory = Application.StartupPath, .FileName = DGV.Name & ".xlsx"}
        If Sfd.ShowDialog() <> DialogResult.OK Then Exit Sub
        ' The visible columns are taken in their on-screen order, so the sheet matches the grid,
        ' but each cell is still read by its column's Index.
        Dim Cols As List(Of DataGridViewColumn) = DGV.Columns.Cast(Of DataGridViewColumn).Where(Function(C) C.Visible).OrderBy(Function(C) C.DisplayIndex).ToList()
        Dim Data As New SheetData
        Data.AppendChild(New Row(Cols.Select(Function(C) XlsCell(C.HeaderText))))
        For Each R As DataGridViewRow In DGV.Rows
            ' Hidden rows and the grid's empty new-row line are skipped.
            If R.Visible And Not R.IsNewRow Then Data.AppendChild(New Row(Cols.Select(Function(C) XlsCell(R.Cells(C.Index).Value))))
        Next
        Using Doc As SpreadsheetDocument = SpreadsheetDocument.Create(Sfd.FileName, DocumentFormat.OpenXml.SpreadsheetDocumentType.Workbook)
            Dim WbPart As WorkbookPart = Doc.AddWorkbookPart()
            Dim WsPart As WorksheetPart = WbPart.AddNewPart(Of WorksheetPart)()
            WsPart.Worksheet = New Worksheet(Data)
            ' The sheet list links one sheet, named Sheet1, to the worksheet part through the
            ' part's relationship id.
            WbPart.Workbook = New Workbook(New Sheets(New Sheet With {.Id = WbPart.GetIdOfPart(WsPart), .SheetId = 1, .Name = "Sheet1"}))
        End Using
        If OpenAfter Then Process.Start(Sfd.FileName)
    End Sub

    ''' <summary>
    ''' Numbers that are not strings become numeric cells written in the invariant culture, so 2.5
    ''' is always written as "2.5". Strings stay text even when they look numeric, so "007" keeps
    ''' its zeros. Nothing and DBNull become empty text cells.
    ''' </summary>
    Private Function XlsCell(ByVal Value As Object) As Cell
        If IsNumeric(Value) AndAlso Not TypeOf Value Is String Then Return New Cell(New CellValue(CDbl(Value).ToString(Globalization.CultureInfo.InvariantCulture))) With {.DataType = CellValues.Number}
        Return New Cell(New InlineString(New Text(If(IsDBNull(Value) OrElse Value Is Nothing, "", CStr(Value))))) With {.DataType = CellValues.InlineString}
    End Function

    Public Function ReplaceCharacterIn_EncryptedText(ByVal Text As String, ByVal Mode As String) As String
        ' With Mode "ADD", "a+b/c=" becomes "a-b_c."; any other Mode maps the three characters
        ' back.
        If Mode = "ADD" Then Return Text.Replace("+", "-").Replace("/", "_").Replace("=", ".")
        Return Text.Replace("-", "+").Replace("_", "/").Replace(".", "=")
    End Function

    Public Function ConvertDateToLong(ByVal D As Date) As Long
        ' The digits run year, month, day, so comparing the numbers compares the days.
        Return CLng(D.ToString("yyyyMMdd"))
    End Function

    Public Function ConvertTimeToLong(ByVal D As Date) As Long
        ' Uses the 24-hour clock; for example, 14:05:09 gives 140509.
        Return CLng(D.ToString("HHmmss"))
    End Function

    Public Function ConvertDate_andTime_ToLong(ByVal D As Date) As Long
        Return CLng(D.ToString("yyyyMMddHHmmss"))
    End Function
End Module
