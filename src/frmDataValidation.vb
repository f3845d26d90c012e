' Walks the user through a fixed sequence of layers and tables, from adm0 to Infrastructure, and
' checks each one against the field rules in the DB_Management metadata. Next and Previous change
' DataValidationState. MoveTable maps each state to a table name stored in dgvDataValidation.Tag,
' a parent table for key checks, and the unique and frozen columns, then calls SetDataSourceInDGV.
' That method clears the table's old errors, binds its data, styles the grid through SetSettingDGV
' and runs ValidateData, which logs every problem through AddError into the shared ErrorTable. The
' tag also filters the error grid to the current table, and on the last step that filter is
' cleared so all errors are exported together.
Imports DgvFilterPopup
Imports System.Windows.Forms

Public Class frmDataValidation
    ''' <summary>
    ''' Steps of the wizard, in the order Next visits them. btnNext_Click and btnPrevious_Click move
    ''' by adding or subtracting 1, so the order of members here is the order of steps. adm0 and
    ''' Infra are the two ends.
    ''' </summary>
    Enum DataValidation
        adm0
        adm1
        adm2
        Settlement_Lyr
        AZ_Lyr
        AZ_Tbl
        LZ_Lyr
        LZ_Tbl
        HZ_Lyr
        HZ_PopExp_Lyr
        Infra
    End Enum

    ''' <summary>
    ''' Starts at adm0, the enum's first member and its default value, so the Load handler opens on
    ''' the country layer.
    ''' </summary>
    Dim DataValidationState As DataValidation
    Dim FrmMeMdi As FrmMain
    ''' <summary>
    ''' Running progress value shown in the status strip. SetPercentages resets it and adds to it,
    ''' and it is read back as a whole number from 0 to 100.
    ''' </summary>
    Dim Percentages As Single
    ''' <summary>
    ''' Holds the errors for every table visited. Rows are tagged with the table name so each step
    ''' can show or replace only its own errors.
    ''' </summary>
    Dim ErrorTable As DataTable
    Dim bsDGVValidation As New BindingSource
    Dim bsDGVError As New BindingSource
    ''' <summary>
    ''' Name of the parent table that holds the key the current table must point to. An empty string
    ''' turns off the relationship check in ValidateData.
    ''' </summary>
    Dim RelationshipTable As String
    ''' <summary>
    ''' Column in the current table whose values must be found in RelationshipTable. It is read only
    ''' while RelationshipTable is not empty.
    ''' </summary>
    Dim RelationshipSourceField As String
    Dim RelationshipDestinationField As String
    ''' <summary>
    ''' Set from the question asked on load. When False, AddError logs the row but leaves cell
    ''' colours and tooltips alone.
    ''' </summary>
    Dim HighlightColor As Boolean = False

    Private Sub frmDataValidation_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Must be assigned before CreateErrorTable runs, because SetSettingDGV calls
            ' SetPercentages, which reads FrmMeMdi.
            FrmMeMdi = CType(Me.MdiParent, FrmMain)

            btnPrevious.Left = 10
            ' Places Next against the right edge of the form, 30 pixels in from its outer width.
            btnNext.Left = Me.Size.Width - (30 + btnNext.Width)
            CreateErrorTable()
            Dim answer As Object = MessageBox.Show("Would you like to see error in cell with different color? By selecting 'No', it will make process fast.", "Question", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            ' MessageBox.Show returns a DialogResult, so ToString gives the member name "Yes" or
            ' "No".
            If answer.ToString = "No" Then
                HighlightColor = False
            Else
                HighlightColor = True
            End If

            ' DataValidationState is still adm0 here, so the first table validated is the country
            ' layer.
            MoveTable(DataValidationState)
            FrmMeMdi.TS.Visible = False
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the error grid's backing table and binds it once. Later steps reuse the same table
    ''' and only change the binding source's filter.
    ''' </summary>
    Private Function CreateErrorTable() As Boolean
        ErrorTable = New DataTable
        AddField_InDataSet(ErrorTable, "ID", "System.Int64", "", "")
        AddField_InDataSet(ErrorTable, "Type", "System.String", "", "")
        AddField_InDataSet(ErrorTable, "Table/Layer_Name", "System.String", "", "")
        AddField_InDataSet(ErrorTable, "OBJECTID", "System.String", "", "")
        ' One column holds the unique key of whichever table raised the error. Its header lists
        ' the key names used by the different steps.
        AddField_InDataSet(ErrorTable, "DORVOMEX_ID/LZ_ID/hzdz_id/LZ_HZ_ID", "System.String", "", "")
        AddField_InDataSet(ErrorTable, "Issue_Field", "System.String", "", "")
        AddField_InDataSet(ErrorTable, "Values", "System.String", "", "")
        AddField_InDataSet(ErrorTable, "Issue", "System.String", "", "")
        AddField_InDataSet(ErrorTable, "LinkID", "System.String", "", "")

        ' The grid is bound before the key and auto-increment settings below. Those settings act
        ' on the DataTable itself, so rows added later still get IDs.
        FillGrid_WithCheck(ErrorTable, dgvErrors, "ID", System.ComponentModel.ListSortDirection.Ascending)
        Dim ArrCol(1) As DataColumn
        ArrCol(0) = ErrorTable.Columns("ID")
        ErrorTable.PrimaryKey = ArrCol
        ' Gives each new error its number without AddError setting it. The first error is 1, the
        ' next 2, and so on across all tables.
        ErrorTable.Columns("ID").AutoIncrement = True
        ErrorTable.Columns("ID").AutoIncrementSeed = 1
        ErrorTable.Columns("ID").AutoIncrementStep = 1

        SetSettingDGV(dgvErrors)

        dgvErrors.Columns("Issue").MinimumWidth = 250
        dgvErrors.Columns("Issue").Width = 260
        dgvErrors.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        dgvErrors.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
        dgvErrors.RowTemplate.DefaultCellStyle.WrapMode = DataGridViewTriState.False
        dgvErrors.AllowUserToResizeColumns = True
        ' LinkID holds "column-row" grid coordinates, which dgvErrors_RowEnter reads. Users never
        ' need to see it.
        dgvErrors.Columns("LinkID").Visible = False

    End Function

    ''' <summary>
    ''' Appends one error row and, when HighlightColor is on, marks the cell it refers to. Callers
    ''' pass LinkID as column index and row index joined by "-". For example, a cell in column 3,
    ''' row 12 gives "3-12". Table-level errors pass "-", which dgvErrors_RowEnter skips.
    ''' </summary>
    Private Function AddError(ByVal TypeOfIssue As String, _
                              ByVal Table_Layer_Name As String, _
                              ByVal OBJECTID As String, _
                              ByVal Table_Layer_ID_Value As String, _
                              ByVal IssueInField As String, _
                              ByVal Values As String, _
                              ByVal Issue As String, _
                              ByVal LinkID As String, _
                              Optional ByVal dgvCell As DataGridViewCell = Nothing, _
                              Optional ByVal ToolTipsCell As DataGridViewCell = Nothing) As Boolean

        Dim dr As DataRow = ErrorTable.NewRow
        dr("Type") = TypeOfIssue
        dr("Table/Layer_Name") = Table_Layer_Name
        dr("OBJECTID") = OBJECTID
        dr("DORVOMEX_ID/LZ_ID/hzdz_id/LZ_HZ_ID") = Table_Layer_ID_Value
        dr("Issue_Field") = IssueInField
        dr("Values") = Values
        dr("Issue") = Issue
        dr("LinkID") = LinkID
        ErrorTable.Rows.Add(dr)

        ' Both cell arguments point at the same grid cell in every call in this class, so one cell
        ' gets the colour and the tooltip together.
        If HighlightColor Then
            If dgvCell IsNot Nothing Then
                dgvCell.Style.BackColor = Color.LightCoral
            End If

            If ToolTipsCell IsNot Nothing Then
                ToolTipsCell.ToolTipText = Issue
            End If
        End If
        ' AddError always returns False. Callers assign the result to HasIssue so the
        ' flag clears once the issue is logged, and the next check on the same cell starts from no
        ' issue.
        Return False
    End Function

    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click

        ' Before the last step, Next only advances the enum and reloads. On Infra, the button's
        ' text, set by MoveTable, decides between exporting and closing.
        If DataValidationState <> DataValidation.Infra Then
            DataValidationState += 1
            MoveTable(DataValidationState)
        Else
            If btnNext.Text = "Export Error" Then
                ' An empty filter shows the errors of every table visited so far. The export then
                ' covers all of them, not just the Infrastructure errors.
                bsDGVError.Filter = ""
                FillGrid_UsingBindingSource(bsDGVError, dgvErrors, "ID", System.ComponentModel.ListSortDirection.Ascending)
                ' Lets the grid repaint with the unfiltered rows before they are exported from it.
                Application.DoEvents()
                Export_To_Xls(dgvErrors, False)
                ' Restores the view to the current table's errors once the export is done.
                bsDGVError.Filter = "[Table/Layer_Name]='" & dgvDataValidation.Tag & "'"
                FillGrid_UsingBindingSource(bsDGVError, dgvErrors, "ID", System.ComponentModel.ListSortDirection.Ascending)
                ' The second click on the last step takes the Else branch and closes the form.
                btnNext.Text = "Finish"
            Else
                Me.Close()
            End If
        End If
    End Sub

    Private Sub btnPrevious_Click(sender As Object, e As EventArgs) Handles btnPrevious.Click
        ' adm0 is the first step, so Previous does nothing there.
        If DataValidationState <> DataValidation.adm0 Then
            DataValidationState -= 1
            MoveTable(DataValidationState)
        End If
    End Sub

    ''' <summary>
    ''' Loads one table into the validation grid and validates it. SqlCriteria is a row filter held
    ''' only while the grid's columns are built and styled. UniqueField names the key column used
    ''' for duplicate checks and error rows. FrozenColumn names the column to pin on the left. The
    ''' table name comes from dgvDataValidation.Tag, so MoveTable must set the tag first.
    ''' </summary>
    Private Function SetDataSourceInDGV(ByVal SqlCriteria As String, ByVal UniqueField As String, ByVal FrozenColumn As String) As Boolean

        ' Removes the errors this table logged on an earlier visit, so stepping back and forth
        ' doesn't list them twice. Select returns an array, so deleting inside the loop does not
        ' disturb the iteration.
        For Each dr As DataRow In ErrorTable.Select("[Table/Layer_Name]='" & dgvDataValidation.Tag & "'")
            dr.Delete()
        Next dr

        bsDGVError.DataSource = ErrorTable
        ' The error grid shows only errors whose Table/Layer_Name equals the current tag.
        bsDGVError.Filter = "[Table/Layer_Name]='" & dgvDataValidation.Tag & "'"
        FillGrid_UsingBindingSource(bsDGVError, dgvErrors, "ID", System.ComponentModel.ListSortDirection.Ascending)
        ' The filter OBJECTID=0 is active while the grid builds and styles its columns. It is
        ' cleared below before ValidateData, because that method walks the grid's rows and only
        ' rows shown in the view are checked.
        Dim dv As DataView = New DataView(DsetValidation.Tables(dgvDataValidation.Tag))
        dv.RowFilter = SqlCriteria
        Application.DoEvents()
        dgvDataValidation.DataSource = dv
        Application.DoEvents()

        SetSettingDGV(dgvDataValidation)

        Application.DoEvents()
        ' Clearing the filter brings back every row of the table before ValidateData walks the
        ' grid.
        dv.RowFilter = ""
        Application.DoEvents()

        ' The grid looks columns up by their exact name under Mono, so take the table's spelling.
        UniqueField = DsetValidation.Tables(dgvDataValidation.Tag).Columns(UniqueField).ColumnName
        ValidateData(UniqueField)


        Application.DoEvents()
        ' The caller's name column is frozen, with the columns left of it; a table without it freezes none.
        If DsetValidation.Tables(dgvDataValidation.Tag).Columns(FrozenColumn) IsNot Nothing Then dgvDataValidation.Columns(DsetValidation.Tables(dgvDataValidation.Tag).Columns(FrozenColumn).ColumnName).Frozen = True

        ' The empty-table error is added after validation. Its "-" values give it no cell to jump
        ' to.
        If DsetValidation.Tables(dgvDataValidation.Tag).Rows.Count = 0 Then
            AddError("Error", dgvDataValidation.Tag, "-", "", "", "-", "The Layer/Table is empty.", "-")
        End If

    End Function


    ''' <summary>
    ''' Sets up the step for the given state and runs its validation. For each state it sets the
    ''' caption, the table tag, and the parent table and key fields for the relationship check. Only
    ''' the adm1 to LZ_Tbl steps use a parent table. It then passes the row filter, unique field and
    ''' frozen field to SetDataSourceInDGV. Progress starts at 10 and is reset when the step
    ''' finishes.
    ''' </summary>
    Private Function MoveTable(ByVal CurDataValidationState As DataValidation) As Boolean
        ' Clearing the columns first means columns from the previous table don't remain when the
        ' new data source is bound.
        dgvDataValidation.Columns.Clear()
        Application.DoEvents()
        ' The buttons stay hidden while the step runs. The DoEvents calls let the form handle
        ' input, so this keeps Next and Previous from being clicked in the middle of a validation.
        btnPrevious.Visible = False
        btnNext.Visible = False

        SetPercentages(10)

        Select Case CurDataValidationState
            Case DataValidation.adm0
                RelationshipTable = ""
                txtTable.Text = "Country Layer (adm0)"
                dgvDataValidation.Tag = "adm0"
                SetDataSourceInDGV("OBJECTID=0", "OBJECTID", "adm0_n_en")
                ' Only adm0 disables Previous, and only adm1 through AZ_Lyr enable it again. The
                ' later steps keep whatever state the button already had.
                btnPrevious.Enabled = False

            Case DataValidation.adm1
                RelationshipTable = ""
                txtTable.Text = "Province/State Layer (adm1)"
                dgvDataValidation.Tag = "adm1"
                SetDataSourceInDGV("OBJECTID=0", "DORVOMEX_ID", "adm1_n_en")
                btnPrevious.Enabled = True

            Case DataValidation.adm2
                ' An adm2 row's adm1_id must exist as adm1_id in adm1. The adm0 and adm1 steps set
                ' RelationshipTable to "" and skip this check.
                RelationshipTable = "adm1"
                RelationshipSourceField = "adm1_id"
                RelationshipDestinationField = "adm1_id"
                txtTable.Text = "District Layer (adm2)"
                dgvDataValidation.Tag = "adm2"
                SetDataSourceInDGV("OBJECTID=0", "dorvomex_id", "adm2_n_en")
                btnPrevious.Enabled = True

            Case DataValidation.Settlement_Lyr
                RelationshipTable = "adm2"
                RelationshipSourceField = "dorvomex_dist_id"
                RelationshipDestinationField = "dorvomex_id"
                txtTable.Text = "Settlement Data Validation (settlement)"
                dgvDataValidation.Tag = "settlement"
                SetDataSourceInDGV("OBJECTID=0", "DORVOMEX_ID", "stlmnt_n_en")
                btnPrevious.Enabled = True

            Case DataValidation.AZ_Lyr
                RelationshipTable = "settlement"
                RelationshipSourceField = "DORVOMEX_ID"
                RelationshipDestinationField = "dorvomex_id"
                txtTable.Text = "Activity Zone Layer Data Validation (activity_zone)"
                dgvDataValidation.Tag = "Activity_Zone"
                SetDataSourceInDGV("OBJECTID=0", "DORVOMEX_ID", "az_n_en")
                btnPrevious.Enabled = True

            Case DataValidation.AZ_Tbl
                RelationshipTable = "Activity_Zone"
                RelationshipSourceField = "DORVOMEX_ID"
                RelationshipDestinationField = "dorvomex_id"
                txtTable.Text = "Activity Zone Table Data Validation (Activity_Zone_Info)"
                ' The caption names Activity_Zone_Info, but the data comes from the
                ' vuln_param_stlmnt table. ValidateData's c3 and c6 exposure checks apply only to
                ' this tag.
                dgvDataValidation.Tag = "vuln_param_stlmnt"
                SetDataSourceInDGV("OBJECTID=0", "DORVOMEX_ID", "DORVOMEX_ID")

            Case DataValidation.LZ_Lyr
                RelationshipTable = "Activity_Zone"
                RelationshipSourceField = "DORVOMEX_ID"
                RelationshipDestinationField = "dorvomex_id"
                txtTable.Text = "Living Zone Layer Data Validation (living_zone)"
                dgvDataValidation.Tag = "living_zone"
                SetDataSourceInDGV("OBJECTID=0", "local_id", "lz_n_en")

            Case DataValidation.LZ_Tbl
                RelationshipTable = "living_zone"
                RelationshipSourceField = "lz_id"
                RelationshipDestinationField = "lz_id"
                txtTable.Text = "Living Zone Table Data Validation (Living_Zone_Info)"
                ' The tag vuln_param_lz turns on the population and house-count checks in
                ' ValidateData.
                dgvDataValidation.Tag = "vuln_param_lz"
                SetDataSourceInDGV("OBJECTID=0", "lz_id", "lz_id")

            Case DataValidation.HZ_Lyr
                RelationshipTable = ""
                txtTable.Text = "Hazard Zone Layer Data Validation (hazard_zone)"
                dgvDataValidation.Tag = "hazard_zone"

                SetDataSourceInDGV("OBJECTID=0", "hzdz_id", "hzd_type")
                ' Moving back from Infra goes through HZ_PopExp_Lyr, which sets the text back to
                ' "Next" so the export branch is not taken early.
                btnNext.Text = "Next"
            Case DataValidation.HZ_PopExp_Lyr
                RelationshipTable = ""
                txtTable.Text = "Living Zone (Population) Exposure Layer Data Validation (LZ_Exposure)"
                dgvDataValidation.Tag = "LZ_Exposure"

                SetDataSourceInDGV("OBJECTID=0", "LZ_HZ_ID", "hzd_type")
                btnNext.Text = "Next"


            Case DataValidation.Infra
                RelationshipTable = ""
                txtTable.Text = "Infrastructure Layer Data Validation (Infrastructure)"
                dgvDataValidation.Tag = "Infrastructure"
                SetDataSourceInDGV("OBJECTID=0", "inf_id", "name")
                ' This text is what btnNext_Click checks to export the errors instead of
                ' advancing.
                btnNext.Text = "Export Error"

        End Select
        btnPrevious.Visible = True
        btnNext.Visible = True

        ' Called with no argument, it resets the progress value to 0 before the bar is hidden.
        SetPercentages()
        FrmMeMdi.Pro.Visible = False
    End Function

    ''' <summary>
    ''' Returns one row for each distinct value of the group column, with a Count of matching rows.
    ''' For example, values 5, 5 and 7 give (5, 2) and (7, 1). The filter quotes each value as text.
    ''' A null group value keeps a null Count.
    ''' </summary>
    Public Function GroupBy(ByVal i_sGroupByColumn As String, ByVal i_sAggregateColumn As String, ByVal i_dSourceTable As DataTable) As DataTable

        Dim dv As New DataView(i_dSourceTable)

        'getting distinct values for group column 
        Dim dtGroup As DataTable = dv.ToTable(True, New String() {i_sGroupByColumn})

        'adding column for the row count 
        dtGroup.Columns.Add("Count", GetType(Integer))

        'looping thru distinct values for the group, counting 
        For Each dr As DataRow In dtGroup.Rows
            If Not dr(i_sGroupByColumn) Is DBNull.Value Then dr("Count") = i_dSourceTable.Compute("Count(" & i_sAggregateColumn & ")", i_sGroupByColumn & " = '" & dr(i_sGroupByColumn) & "'")
        Next

        'returning grouped/counted result 
        Return dtGroup
    End Function

    ''' <summary>
    ''' Checks every visible grid column that has a DB_Management rule, row by row, and logs each
    ''' failure through AddError. The generic checks are null or blank, duplicate key, min/max
    ''' range, allowed values and disallowed values. Table-specific rules follow: exposure fields,
    ''' parent-key lookup, district hq_ fields, living-zone totals and settlement status. On Error
    ''' Resume Next skips any statement that throws and carries on with the next one.
    ''' </summary>
    Private Function ValidateData(ByVal UniqueField As String) As Boolean
        On Error Resume Next
        Dim HasIssue As Boolean
        Dim ErrorMessage As String = String.Empty
        Dim DuplicateEnteries As DataTable

        ' OrgTables is matched with LIKE '%tag%', so any metadata row whose OrgTables text
        ' contains the tag counts. For example, "adm1,adm2" matches both the adm1 and the adm2
        ' steps.
        For Each CurColRow As DataRow In DBManageDset.Tables("DB_Management").Select("OrgTables like '%" & dgvDataValidation.Tag & "%'", "Tables, DisplayOrder")

            ' A required field that is missing from the table gets one table-level error with "-"
            ' for OBJECTID and LinkID.
            If DsetValidation.Tables(dgvDataValidation.Tag).Columns(CurColRow("Field_Name")) Is Nothing Then
                If CurColRow("RequiredField") = True Then
                    AddError("Error", dgvDataValidation.Tag, "-", "", CurColRow("Field_Name"), "-", "The required column '" & CurColRow("Field_Name") & "' doesn't exist", "-")
                End If
            End If
        Next CurColRow

        DuplicateEnteries = GroupBy(UniqueField, UniqueField, DsetValidation.Tables(dgvDataValidation.Tag))

        For Each col As DataGridViewColumn In dgvDataValidation.Columns

            Dim CurColumnsName As String = col.Name
            ' Columns hidden by SetSettingDGV, such as SHAPE, old_id, SHAPE_Length and SHAPE_Area,
            ' are not validated.
            If Not col.Visible Then
                Continue For
            End If

            If DBManageDset.Tables("DB_Management").Select("OrgTables like '%" & dgvDataValidation.Tag & "%' and Field_Name='" & col.Name & "'", "Tables, DisplayOrder").Length > 0 Then
                ' When several metadata rows match, the first one by Tables and DisplayOrder
                ' supplies the rules for this column.
                Dim drInforType As DataRow = DBManageDset.Tables("DB_Management").Select("OrgTables like '%" & dgvDataValidation.Tag & "%' and  Field_Name='" & col.Name & "'", "Tables, DisplayOrder")(0)
                For Each row As DataGridViewRow In dgvDataValidation.Rows
                    Application.DoEvents()
                    HasIssue = False
                    ErrorMessage = String.Empty
                    Dim GetValue As String = String.Empty
                    ' The generic checks run only for fields flagged ValidationField that do not
                    ' allow nulls. The table-specific checks further down run for every column
                    ' with a metadata row, whatever these flags are.
                    If drInforType("ValidationField") = True AndAlso drInforType("AllowNullValue") = False Then

                        'CHECKING FOR NULL / EMPTY
                        If dgvDataValidation.Item(col.Index, row.Index).Value Is DBNull.Value Then
                            ' HasIssue marks that the current cell has an issue of any kind. The
                            ' range, allowed-value and disallowed-value checks below run only
                            ' while it is False, so this group logs at most the first failing
                            ' check per cell.
                            HasIssue = True
                            ErrorMessage = "Contained null value"
                            GetValue = "NULL"
                        Else
                            If col.ValueType.Name = "String" Then
                                ' For string columns, a single space counts as empty as well as
                                ' "". GetValue stays empty for non-empty strings, so their error
                                ' rows show no value.
                                If dgvDataValidation.Item(col.Index, row.Index).Value = " " Or dgvDataValidation.Item(col.Index, row.Index).Value = "" Then
                                    HasIssue = True
                                    ErrorMessage = "Contained null value"
                                    GetValue = "NULL"
                                End If
                            Else
                                ' For non-string columns, the value is kept as text for the Values
                                ' column of any error logged later in this row.
                                GetValue = dgvDataValidation.Item(col.Index, row.Index).Value
                            End If

                        End If

                        'CHECK FOR DUPLICATE VALUES FOR UNIQUE COLUMNS
                        If HasIssue = False And col.Name.ToUpper = UniqueField.ToUpper Then
                            Dim UniqueColumn As DataColumn = DsetValidation.Tables(dgvDataValidation.Tag).Columns(UniqueField)
                            If UniqueColumn.DataType.Name <> "String" Then
                                ' A count above 1 means the value sits in two or more rows, and
                                ' each of those rows gets its own entry: two rows with ID 12 give
                                ' two errors. Numeric unique columns go into the filter unquoted;
                                ' string columns are quoted below.
                                If DsetValidation.Tables(dgvDataValidation.Tag).Select(UniqueField & "=" & dgvDataValidation.Item(UniqueField, row.Index).Value, "").Length > 1 Then
                                    HasIssue = True
                                End If
                            Else
                                If DsetValidation.Tables(dgvDataValidation.Tag).Select(UniqueField & "='" & dgvDataValidation.Item(UniqueField, row.Index).Value & "'", "").Length > 1 Then
                                    HasIssue = True
                                End If
                            End If

                            If HasIssue = True Then
                                ErrorMessage = "Unique column " & UniqueField & " contain duplicate values"
                                ' Logged here with type "Error", whatever IssuesType says.
                                ' AddError returns False, so the range and value checks below
                                ' still run on this cell.
                                HasIssue = AddError("Error", dgvDataValidation.Tag, dgvDataValidation.Item("OBJECTID", row.Index).Value, dgvDataValidation.Item(UniqueField, row.Index).Value, col.Name, GetValue, ErrorMessage, col.Index & "-" & row.Index, row.Cells(col.Name), dgvDataValidation.Item(col.Index, row.Index))
                            End If
                        End If

                        If HasIssue = False AndAlso Not drInforType("ValidMinValue") Is DBNull.Value AndAlso Not drInforType("ValidMaxValue") Is DBNull.Value Then
                            Dim GetDecValue As Object
                            ' A "/" in the text marks the value as a date, so it is compared as a
                            ' date. Any other value is converted to an integer. For example, with
                            ' ValidMinValue 0 and ValidMaxValue 100, a value of 120 fails.
                            If dgvDataValidation.Item(col.Index, row.Index).Value.ToString.Contains("/") Then
                                GetDecValue = CDate(dgvDataValidation.Item(col.Index, row.Index).Value)
                            Else
                                GetDecValue = CInt(dgvDataValidation.Item(col.Index, row.Index).Value)
                            End If


                            If GetDecValue < drInforType("ValidMinValue") Or GetDecValue > drInforType("ValidMaxValue") Then
                                HasIssue = True
                                ErrorMessage = "Value is not within range"
                            End If
                        End If

                        If HasIssue = False AndAlso Not drInforType("ValidValue") Is DBNull.Value Then
                            ' This is a text-containment test. The cell passes if its text appears
                            ' anywhere inside ValidValue, so with ValidValue "Yes,No" a cell
                            ' holding "No" passes.
                            If Not drInforType("ValidValue").ToString.Contains(dgvDataValidation.Item(col.Index, row.Index).Value) Then
                                HasIssue = True
                                ErrorMessage = "Contained invalid value"
                                GetValue = dgvDataValidation.Item(col.Index, row.Index).Value
                            End If
                        End If

                        If HasIssue = False AndAlso Not drInforType("InvalidValue") Is DBNull.Value Then
                            ' The reverse of the ValidValue test: the cell fails if its text
                            ' appears anywhere inside InvalidValue.
                            If drInforType("InvalidValue").ToString.Contains(dgvDataValidation.Item(col.Index, row.Index).Value) Then
                                HasIssue = True
                                ErrorMessage = "Contained invalid value"
                                GetValue = dgvDataValidation.Item(col.Index, row.Index).Value
                            End If
                        End If

                    End If

                    If HasIssue = True Then
                        If drInforType("IssuesType") Is DBNull.Value Then
                            ' Writing "Error" back into the metadata row means every later failure
                            ' for this field also uses that type, not only the current one.
                            drInforType("IssuesType") = "Error"
                        End If
                        If dgvDataValidation.Item(UniqueField, row.Index).Value Is DBNull.Value Then
                            ' Setting the cell through the grid also writes "" into the bound
                            ' table, so the error row gets an empty key instead of a null.
                            dgvDataValidation.Item(UniqueField, row.Index).Value = ""
                        End If
                        HasIssue = AddError(drInforType("IssuesType"), dgvDataValidation.Tag, dgvDataValidation.Item("OBJECTID", row.Index).Value, IIf(dgvDataValidation.Item(UniqueField, row.Index).Value Is DBNull.Value, "", dgvDataValidation.Item(UniqueField, row.Index).Value), col.Name, GetValue, ErrorMessage, col.Index & "-" & row.Index, row.Cells(col.Name), dgvDataValidation.Item(col.Index, row.Index))
                    End If

                    'DO NOT DELETE THIS PORTION 

                    If dgvDataValidation.Tag = "vuln_param_stlmnt" And (CurColumnsName.Contains("c3") Or CurColumnsName.Contains("c6")) Then
                        'DEFINE THIS CONDITION IN ACTIVIT ZONE 
                        'Then check village is exposed by that Hazard or not
                        If Not GeoDsetOrg.Tables("az_area_Exp") Is Nothing Then
                            ' The exposure column is the settlement column name with "c3" or "c6"
                            ' removed, plus "_Exposure". For example, a column "xc3" is checked
                            ' against "x_Exposure". Without that column in az_area_Exp, or for a
                            ' row with a null key, no exposure rule applies.
                            If Not GeoDsetOrg.Tables("az_area_Exp").Columns(CurColumnsName.Replace("c3", "").Replace("c6", "") & "_Exposure") Is Nothing AndAlso Not IsDBNull(dgvDataValidation.Item(UniqueField, row.Index).Value) Then

                                If CurColumnsName.Contains("c3") Then
                                    ' "Not ... < 1" means at least one az_area_Exp row for this
                                    ' DORVOMEX_ID has a non-null exposure for the hazard. Only
                                    ' then must the field hold 0 or 100.
                                    If Not GeoDsetOrg.Tables("az_area_Exp").Select("DORVOMEX_ID=" & dgvDataValidation.Item(UniqueField, row.Index).Value & " AND " & CurColumnsName.Replace("c3", "") & "_Exposure Is Not Null", "").Length < 1 Then
                                        If dgvDataValidation.Item(col.Index, row.Index).Value Is DBNull.Value Then
                                            HasIssue = True
                                            ErrorMessage = "Village is exposed by " & GetHazardName(CurColumnsName.Replace("c3", "")) & " hazard but in the EWS field, it contained null value."
                                        Else
                                            ' With exposure present, an EWS field is accepted only
                                            ' as 0 or 100. The message names these Yes or No.
                                            If dgvDataValidation.Item(col.Index, row.Index).Value <> 0 And dgvDataValidation.Item(col.Index, row.Index).Value <> 100 Then
                                                HasIssue = True
                                                ErrorMessage = "Village is exposed by " & GetHazardName(CurColumnsName.Replace("c3", "")) & " hazard but in the EWS field, value does not contain either Yes or No"
                                            End If
                                        End If
                                    End If
                                End If
                                If CurColumnsName.Contains("c6") Then
                                    If Not GeoDsetOrg.Tables("az_area_Exp").Select("DORVOMEX_ID=" & dgvDataValidation.Item(UniqueField, row.Index).Value & " AND " & CurColumnsName.Replace("c6", "") & "_Exposure Is Not Null", "").Length < 1 Then
                                        If dgvDataValidation.Item(col.Index, row.Index).Value Is DBNull.Value Then
                                            HasIssue = True
                                            ErrorMessage = "Village is exposed by " & GetHazardName(CurColumnsName.Replace("c6", "")) & " hazard but safe haven field contained null value."
                                        Else
                                            ' A safe-haven field is accepted as 0, 50 or 100,
                                            ' matching the three states named in the message.
                                            If dgvDataValidation.Item(col.Index, row.Index).Value <> 0 And dgvDataValidation.Item(col.Index, row.Index).Value <> 50 And dgvDataValidation.Item(col.Index, row.Index).Value <> 100 Then
                                                HasIssue = True
                                                ErrorMessage = "Village is exposed by " & GetHazardName(CurColumnsName.Replace("c6", "")) & " hazard but in the safe haven field, value does not contain Identified or Identified and assessed or No Safe haven"
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                            If HasIssue = True Then
                                ' Exposure failures are logged under this field's IssuesType,
                                ' which was already set to "Error" above if it was null.
                                HasIssue = AddError(drInforType("IssuesType"), dgvDataValidation.Tag, dgvDataValidation.Item("OBJECTID", row.Index).Value, dgvDataValidation.Item(UniqueField, row.Index).Value, col.Name, GetValue, ErrorMessage, col.Index & "-" & row.Index, row.Cells(col.Name), dgvDataValidation.Item(col.Index, row.Index))
                            End If
                        End If
                    End If

                    'CHECKING RELATIONSHIP BETWEEN TABLES
                    If RelationshipTable <> "" And col.DataPropertyName = RelationshipSourceField AndAlso Not IsDBNull(row.Cells(RelationshipSourceField).Value) Then
                        ' Each value in the source field must match at least one row of the parent
                        ' table. An adm2 row with adm1_id 4 needs an adm1 row with adm1_id 4. The
                        ' value is placed unquoted, so the two fields are compared as numbers. A
                        ' null value is left to the null check.
                        If DsetValidation.Tables(RelationshipTable).Select(RelationshipDestinationField & "=" & row.Cells(RelationshipSourceField).Value).Length = 0 Then
                            HasIssue = True
                            ErrorMessage = "The " & RelationshipSourceField & " field's value of " & row.Cells(RelationshipSourceField).Value & " does not have any corresponding data in the " & RelationshipTable & " layer/table"
                        End If
                    End If

                    If HasIssue = True Then
                        ' Parent-key failures are always logged as "Error" and include the value
                        ' that could not be found.
                        HasIssue = AddError("Error", dgvDataValidation.Tag, dgvDataValidation.Item("OBJECTID", row.Index).Value, dgvDataValidation.Item(UniqueField, row.Index).Value, col.Name, GetValue, ErrorMessage, col.Index & "-" & row.Index, row.Cells(col.Name), dgvDataValidation.Item(col.Index, row.Index))
                    End If

                    'When hq is updated, it means the disaster done and relief provided ... ex. HQ 1 
                    If dgvDataValidation.Tag = "adm2" And CurColumnsName.StartsWith("hq_") Then
                        ' Only districts that at least one settlement points to through
                        ' dorvomex_dist_id must fill their hq_ fields, and a gap is logged as a
                        ' Warning rather than an Error.
                        If Not IsDBNull(row.Cells("dorvomex_id").Value) AndAlso DsetValidation.Tables("settlement").Select("dorvomex_dist_id=" & row.Cells("dorvomex_id").Value).Length > 0 Then
                            If row.Cells(CurColumnsName).Value Is DBNull.Value Then
                                HasIssue = True
                                ErrorMessage = "The " & row.Cells("adm2_n_en").Value & " district is the targeted district and " & CurColumnsName & " field contain null value."
                            End If
                        End If

                        If HasIssue = True Then
                            HasIssue = AddError("Warning", dgvDataValidation.Tag, dgvDataValidation.Item("OBJECTID", row.Index).Value, dgvDataValidation.Item(UniqueField, row.Index).Value, col.Name, GetValue, ErrorMessage, col.Index & "-" & row.Index, row.Cells(col.Name), dgvDataValidation.Item(col.Index, row.Index))
                        End If
                    End If

                    'Checking when LZ_Info table is updated / live zone info 
                    HasIssue = False
                    ' These checks fire only when the column loop reaches p1, so each row is
                    ' checked once, not once per column. They log directly through AddError
                    ' without the HasIssue checks.
                    If dgvDataValidation.Tag = "vuln_param_lz" And CurColumnsName = "p1" Then
                        ' For example, p1 = 10 with p2a = 4 and p2b = 5 gives 10 against 9 and
                        ' logs an error. A null in any of the three fields skips the check.
                        If Not (IsDBNull(row.Cells("p1").Value) Or IsDBNull(row.Cells("p2a").Value) Or IsDBNull(row.Cells("p2b").Value)) AndAlso row.Cells("p1").Value <> (row.Cells("p2a").Value + row.Cells("p2b").Value) Then
                            ErrorMessage = "The total number of people in the living zone does not match the number of males + females."
                            HasIssue = AddError("Error", dgvDataValidation.Tag, dgvDataValidation.Item("OBJECTID", row.Index).Value, dgvDataValidation.Item(UniqueField, row.Index).Value, col.Name, GetValue, ErrorMessage, col.Index & "-" & row.Index, row.Cells(col.Name), dgvDataValidation.Item(col.Index, row.Index))
                        End If

                        ' Null house counts are set to 0 through the grid, which also writes 0
                        ' into the bound table, so the sum below adds numbers rather than DBNull.
                        If row.Cells("h1a").Value Is DBNull.Value Then
                            row.Cells("h1a").Value = 0
                        End If
                        If row.Cells("h1b").Value Is DBNull.Value Then
                            row.Cells("h1b").Value = 0
                        End If
                        If row.Cells("h1c").Value Is DBNull.Value Then
                            row.Cells("h1c").Value = 0
                        End If
                        If row.Cells("h1d").Value Is DBNull.Value Then
                            row.Cells("h1d").Value = 0
                        End If
                        If row.Cells("h1e").Value Is DBNull.Value Then
                            row.Cells("h1e").Value = 0
                        End If

                        ' The houses check runs on every row, since the nulls above are already 0.
                        ' For example, h1a through h1e all null or 0 sum to 0 and log an error.
                        If (row.Cells("h1a").Value + row.Cells("h1b").Value + row.Cells("h1c").Value + row.Cells("h1d").Value + row.Cells("h1e").Value) = 0 Then
                            ErrorMessage = "The total number of houses in the living zone is 0."
                            HasIssue = AddError("Error", dgvDataValidation.Tag, dgvDataValidation.Item("OBJECTID", row.Index).Value, dgvDataValidation.Item(UniqueField, row.Index).Value, col.Name, GetValue, ErrorMessage, col.Index & "-" & row.Index, row.Cells(col.Name), dgvDataValidation.Item(col.Index, row.Index))
                        End If


                        ' The age-group totals p2c, p2d and p2e must add up to p1. As above, a
                        ' null in any of the four skips the check.
                        If Not (IsDBNull(row.Cells("p1").Value) Or IsDBNull(row.Cells("p2c").Value) Or IsDBNull(row.Cells("p2d").Value) Or IsDBNull(row.Cells("p2e").Value)) AndAlso row.Cells("p1").Value <> (row.Cells("p2c").Value + row.Cells("p2d").Value + row.Cells("p2e").Value) Then
                            ErrorMessage = "The total number of people in the living zone does not match the number of Childrens (<12 yrs) + Adults (12 to 60 yrs) + Senior Citizen (>60 yrs)."
                            HasIssue = AddError("Error", dgvDataValidation.Tag, dgvDataValidation.Item("OBJECTID", row.Index).Value, dgvDataValidation.Item(UniqueField, row.Index).Value, col.Name, GetValue, ErrorMessage, col.Index & "-" & row.Index, row.Cells(col.Name), dgvDataValidation.Item(col.Index, row.Index))
                        End If
                    End If

                    If dgvDataValidation.Tag = "settlement" And CurColumnsName = "caltetro_status" AndAlso Not IsDBNull(row.Cells("caltetro_status").Value) AndAlso Not IsDBNull(row.Cells("dorvomex_id").Value) Then
                        ' Completed needs at least one activity zone row with this dorvomex_id,
                        ' and Pending, checked next, needs none. Other statuses are not checked.
                        If row.Cells("caltetro_status").Value = "Completed" And DsetValidation.Tables("activity_zone").Select("dorvomex_id=" & row.Cells("dorvomex_id").Value).Length = 0 Then
                            ErrorMessage = "The CALTETRO has been completed but settlement does not have any corresponding data into activity zone layer"
                            HasIssue = AddError("Error", dgvDataValidation.Tag, dgvDataValidation.Item("OBJECTID", row.Index).Value, dgvDataValidation.Item(UniqueField, row.Index).Value, col.Name, GetValue, ErrorMessage, col.Index & "-" & row.Index, row.Cells(col.Name), dgvDataValidation.Item(col.Index, row.Index))
                        End If
                        If row.Cells("caltetro_status").Value = "Pending" And DsetValidation.Tables("activity_zone").Select("dorvomex_id=" & row.Cells("dorvomex_id").Value).Length > 0 Then
                            ErrorMessage = "The CALTETRO status shows as pending but settlement has the corresponding data into activity zone layer"
                            HasIssue = AddError("Error", dgvDataValidation.Tag, dgvDataValidation.Item("OBJECTID", row.Index).Value, dgvDataValidation.Item(UniqueField, row.Index).Value, col.Name, GetValue, ErrorMessage, col.Index & "-" & row.Index, row.Cells(col.Name), dgvDataValidation.Item(col.Index, row.Index))
                        End If
                    End If

                Next row
            End If
        Next col

        ' Callers ignore the result. The errors themselves are all in ErrorTable.
        Return False

    End Function

    ''' <summary>
    ''' Styles either grid in this form by casting it to ADGV.AdvancedDataGridView. Headers and
    ''' number formats come from the DB_Management rows matched by the grid's Tag and column name.
    ''' Geometry and old_id columns are hidden, and ValidateData later skips them. Returns False
    ''' after showing the message if any step throws.
    ''' </summary>
    Private Function SetSettingDGV(ByVal MyCtl As Control) As Boolean
        Try
            Dim CurDGV As ADGV.AdvancedDataGridView
            CurDGV = MyCtl


            For Each col As DataGridViewColumn In CurDGV.Columns
                ' Each column adds half its own percentage position. With 4 columns this adds 0,
                ' 12.5, 25 and 37.5, so after MoveTable's starting 10 the total reaches 85.
                SetPercentages((col.Index * 100 / CurDGV.Columns.Count) * 0.5)
                If DBManageDset.Tables("DB_Management").Select("OrgTables like '%" & CurDGV.Tag & "%' and Field_Name='" & col.Name & "'", "Tables, DisplayOrder").Length > 0 Then
                    Dim Dr As DataRow = DBManageDset.Tables("DB_Management").Select("OrgTables like '%" & CurDGV.Tag & "%' and  Field_Name='" & col.Name & "'", "Tables, DisplayOrder")(0)
                    col.HeaderText = Dr("Display_Name")
                    If Dr("DataType") = "System.Double" Or Dr("DataType") = "Double" Then
                        ' "0.00##" always shows two decimals and at most four. For example, 2
                        ' shows as "2.00" and 3.14159 as "3.1416".
                        col.DefaultCellStyle.Format = "0.00##"
                    End If
                End If
                If col.Name = "old_id" Or col.Name = "SHAPE_Length" Or col.Name = "SHAPE_Area" Or col.Name.ToUpper = "SHAPE" Then
                    col.Visible = False
                End If
            Next
            CurDGV.RowHeadersWidthSizeMode = Windows.Forms.DataGridViewRowHeadersWidthSizeMode.EnableResizing
            CurDGV.RowHeadersVisible = False
            ' Users cannot edit cells, but the code still writes to them in ValidateData.
            CurDGV.EditMode = DataGridViewEditMode.EditProgrammatically
            CurDGV.AutoSizeColumnsMode = Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
            CurDGV.ScrollBars = Windows.Forms.ScrollBars.Both
            CurDGV.SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
            CurDGV.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
            CurDGV.AllowUserToOrderColumns = True
            CurDGV.AllowUserToResizeColumns = True
            CurDGV.AllowUserToAddRows = False
            CurDGV.AlternatingRowsDefaultCellStyle.BackColor = Color.LightGray
            CurDGV.CellBorderStyle = DataGridViewCellBorderStyle.Raised
            CurDGV.ShowCellToolTips = True


            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Adds UserPer to the running progress, or resets it to 0 when called with no argument. If the
    ''' control is hidden, it is shown first and the total starts over from 0. Returns True, or
    ''' shows the exception message if updating the display throws.
    ''' </summary>
    Private Function SetPercentages(Optional ByVal UserPer As Single = 0) As Boolean
        Try

            If Not FrmMeMdi.Pro.Visible Then
                FrmMeMdi.Pro.Visible = True
                Percentages = 0
            End If

            If UserPer = 0 Then
                Percentages = UserPer
            Else
                Percentages += UserPer
            End If

            If Percentages > 100 Then
                ' A total above 100 is set back to 90, not 100. For example, 95 plus 12.5 gives
                ' 107.5, which becomes 90, so later additions can raise it again.
                Percentages = 90
            End If

            ' Converting to Byte rounds the value to a whole number between 0 and 100 for the
            ' status text and the Value setting below.
            Dim CurPer As Byte = Percentages
            FrmMeMdi.StatusStrip.Items("status").Text = CurPer & " %"
            FrmMeMdi.Pro.Value = CurPer
            Application.DoEvents()

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Moves the validation grid to the cell an error refers to. LinkID "3-12" selects column 3,
    ''' row 12 and scrolls it into view. Rows with LinkID "-" split into two empty strings and are
    ''' skipped. On Error Resume Next quietly ignores coordinates that no longer point to a cell.
    ''' </summary>
    Private Sub dgvErrors_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvErrors.RowEnter
        On Error Resume Next

        Dim PointerTbl As String() = dgvErrors.Item("LinkID", e.RowIndex).Value.ToString.Split("-")

        If PointerTbl IsNot Nothing Then
            If PointerTbl(0) <> "" Then
                ' The indexes are grid positions from when the error was logged, so they refer to
                ' rows as the grid was ordered at that moment.
                dgvDataValidation.CurrentCell = dgvDataValidation(CInt(PointerTbl(0)), CInt(PointerTbl(1)))
                dgvDataValidation.FirstDisplayedCell = dgvDataValidation.CurrentCell
            End If
        End If

    End Sub

    ''' <summary>
    ''' Applies the filter the user builds in the grid's column headers to its data.
    ''' SetDataSourceInDGV binds a DataView, so for this form the DataView branch is the one that
    ''' runs.
    ''' </summary>
    Private Sub dgvDataValidation_FilterStringChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvDataValidation.FilterStringChanged

        ' the binding source used as data source for the grid's data
        Dim bs As BindingSource = TryCast(dgvDataValidation.DataSource, BindingSource)

        ' set the filter on the binding source or on the data view
        If bs IsNot Nothing Then
            bs.Filter = dgvDataValidation.FilterString
        ElseIf TypeOf dgvDataValidation.DataSource Is DataView Then
            CType(dgvDataValidation.DataSource, DataView).RowFilter = dgvDataValidation.FilterString
        End If

    End Sub


End Class
