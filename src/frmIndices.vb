' Shows a settlement risk dataset in filterable grids, one per table of the shared current dataset
' GeoDsetOrg, beside a previous version GeoDsetPre that is used for comparison. Indices_Load
' builds a per-field Summary table of current and previous statistics, lays out grid columns from
' the DB_Management metadata, binds each grid through its own BindingSource and fills two 3x3
' dashboard grids that count settlements by exposure and vulnerability band. Filters set on the
' settlement grid reach the zone grids through FilterDGV. The buttons toggle editing of computed
' columns, compare rows with the previous version, highlight suggested interventions and export
' Word reports. Progress goes to the MDI parent's bar through SetPercentages, and edits to the
' activity and living zone tables are range-checked by two DataTable column handlers that share
' the DataOldItem and DataItemChangeAction fields.
Imports ADGV

Public Class frmIndices
    ''' <summary>
    ''' MDI parent, taken in Indices_Load; every SetPercentages call and the Activated handler reach
    ''' its Pro bar and status strip through this field, so they only work after Load has set it.
    ''' </summary>
    Dim FrmMeMdi As FrmMain
    ''' <summary>
    ''' Running progress total shown on the parent's bar; SetPercentages resets it to 0 whenever it
    ''' finds the bar hidden, so hiding the bar ends one progress run.
    ''' </summary>
    Dim Percentages As Single
    Dim DBSelection As frmDBSelection = New frmDBSelection
    ''' <summary>
    ''' Text of a cell before its current edit, recorded by Column_Changing and written back by
    ''' Column_Changed when the new value is out of range.
    ''' </summary>
    Dim DataOldItem As String = String.Empty
    ''' <summary>
    ''' Gate for Column_Changed: False until Indices_Load finishes, and cleared while Column_Changed
    ''' or UpdateIndices write into rows, so those writes are not validated again.
    ''' </summary>
    Dim DataItemChangeAction As Boolean
    Dim IndicesCalculation As Boolean
    ''' <summary>
    ''' One BindingSource per grid, each over the matching GeoDsetOrg table. FilterDGV and
    ''' dgv_SortStringChanged reach them through each grid's DataSource, and btnComparison resets
    ''' their filters directly.
    ''' </summary>
    Dim VCTB As BindingSource = New BindingSource
    Dim AZBS As BindingSource = New BindingSource
    Dim LZBS As BindingSource = New BindingSource
    Dim HZBS As BindingSource = New BindingSource
    Dim InfBS As BindingSource = New BindingSource

    ''' <summary>
    ''' Runs on each activation. Freezing the settlement name column also freezes every column to
    ''' its left, so they stay in view while scrolling right. The handler then paints the risk
    ''' matrix colours on both dashboard grids and recolours the settlement names.
    ''' </summary>
    Private Sub frmIndices_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        System.Windows.Forms.Application.DoEvents()
        If Me.dgvVC.Columns("stlmnt_n_en").Frozen = False Then Me.dgvVC.Columns("stlmnt_n_en").Frozen = True
        Me.FrmMeMdi.TS.Visible = False
        System.Windows.Forms.Application.DoEvents()


        ' Dashboard cells over rows 0 to 2 and cells 2 to 4 are coloured by the sum of row and
        ' cell index: 6 red, 5 light coral, 4 yellow, 3 green-yellow and 2 forest green, so colour
        ' rises toward the last row and the last cell. dgvDB_New needs at least three rows here.
        Me.dgvDB_New.Rows(2).Cells(4).Style.BackColor = Color.Red
        Me.dgvDB_New.Rows(2).Cells(4).Style.ForeColor = Color.White

        Me.dgvDB_New.Rows(2).Cells(3).Style.BackColor = Color.LightCoral
        Me.dgvDB_New.Rows(1).Cells(4).Style.BackColor = Color.LightCoral

        Me.dgvDB_New.Rows(2).Cells(2).Style.BackColor = Color.Yellow
        Me.dgvDB_New.Rows(1).Cells(3).Style.BackColor = Color.Yellow
        Me.dgvDB_New.Rows(0).Cells(4).Style.BackColor = Color.Yellow

        Me.dgvDB_New.Rows(1).Cells(2).Style.BackColor = Color.GreenYellow
        Me.dgvDB_New.Rows(0).Cells(3).Style.BackColor = Color.GreenYellow

        Me.dgvDB_New.Rows(0).Cells(2).Style.BackColor = Color.ForestGreen
        Me.dgvDB_New.Rows(0).Cells(2).Style.ForeColor = Color.White


        ' Same matrix for the previous-version grid, which Indices_Load fills from GeoDsetPre's
        ' Dashboard table.
        If dgvDB_OLD.RowCount >= 1 Then
            Me.dgvDB_OLD.Rows(2).Cells(4).Style.BackColor = Color.Red
            Me.dgvDB_OLD.Rows(0).Cells(2).Style.BackColor = Color.ForestGreen

            Me.dgvDB_OLD.Rows(2).Cells(3).Style.BackColor = Color.LightCoral
            Me.dgvDB_OLD.Rows(1).Cells(4).Style.BackColor = Color.LightCoral

            Me.dgvDB_OLD.Rows(2).Cells(2).Style.BackColor = Color.Yellow
            Me.dgvDB_OLD.Rows(1).Cells(3).Style.BackColor = Color.Yellow
            Me.dgvDB_OLD.Rows(0).Cells(4).Style.BackColor = Color.Yellow

            Me.dgvDB_OLD.Rows(1).Cells(2).Style.BackColor = Color.GreenYellow
            Me.dgvDB_OLD.Rows(0).Cells(3).Style.BackColor = Color.GreenYellow

            Me.dgvDB_OLD.Rows(0).Cells(2).Style.BackColor = Color.ForestGreen
            Me.dgvDB_OLD.Rows(0).Cells(2).Style.ForeColor = Color.White
        End If


        System.Windows.Forms.Application.DoEvents()
        ' Settlement name colours are applied last, after the dashboard styles.
        Me.SetColors()
    End Sub
    ''' <summary>
    ''' Colours each settlement's name cell from its mhz_risk_Scale text. Exact matches High, Medium
    ''' and Low give red with white text, yellow, and green-yellow. Any other value, including an
    ''' empty or null cell, gives black with white text. The match is case sensitive, so "high"
    ''' falls into the black case. btnComparison also calls this when the settlement tab is
    ''' compared.
    ''' </summary>
    Function SetColors() As Boolean
        For Each row As DataGridViewRow In Me.dgvVC.Rows
            If Convert.ToString(row.Cells("mhz_risk_Scale").Value) = "High" Then
                row.Cells("stlmnt_n_en").Style.BackColor = Color.Red
                row.Cells("stlmnt_n_en").Style.ForeColor = Color.White
            ElseIf Convert.ToString(row.Cells("mhz_risk_Scale").Value) = "Medium" Then
                row.Cells("stlmnt_n_en").Style.BackColor = Color.Yellow
            ElseIf Convert.ToString(row.Cells("mhz_risk_Scale").Value) = "Low" Then
                row.Cells("stlmnt_n_en").Style.BackColor = Color.GreenYellow
            Else
                row.Cells("stlmnt_n_en").Style.BackColor = Color.Black
                row.Cells("stlmnt_n_en").Style.ForeColor = Color.White
            End If
        Next
    End Function
    ''' <summary>
    ''' Marks in light coral each Min, Max, Avg and Sum pair of the Summary grid whose previous and
    ''' current values differ, or where either side is DBNull, as happens when a field is missing or
    ''' has no values in one version. Both cells of a pair are coloured together, and equal pairs
    ''' keep their style. Example: Avg previous 2.5 and current 2.5 stay plain; Sum previous null
    ''' and current 40 are marked. Runs once, from tabIndices_SelectedIndexChanged.
    ''' </summary>
    Function SetColorOndgvModification() As Boolean
        For Each row As DataGridViewRow In Me.dgvModification.Rows

            If row.Cells("Min Value (Previous)").Value Is DBNull.Value Or row.Cells("Min Value (Current)").Value Is DBNull.Value Then
                row.Cells("Min Value (Previous)").Style.BackColor = Color.LightCoral
                row.Cells("Min Value (Current)").Style.BackColor = Color.LightCoral
            Else
                ' Both sides are non-null Single values here, so the late-bound <> compares them
                ' as numbers, and any change at all, however small, is marked.
                If row.Cells("Min Value (Previous)").Value <> row.Cells("Min Value (Current)").Value Then
                    row.Cells("Min Value (Previous)").Style.BackColor = Color.LightCoral
                    row.Cells("Min Value (Current)").Style.BackColor = Color.LightCoral
                End If
            End If

            If row.Cells("Max Value (Previous)").Value Is DBNull.Value Or row.Cells("Max Value (Current)").Value Is DBNull.Value Then
                row.Cells("Max Value (Previous)").Style.BackColor = Color.LightCoral
                row.Cells("Max Value (Current)").Style.BackColor = Color.LightCoral
            Else
                If row.Cells("Max Value (Previous)").Value <> row.Cells("Max Value (Current)").Value Then
                    row.Cells("Max Value (Previous)").Style.BackColor = Color.LightCoral
                    row.Cells("Max Value (Current)").Style.BackColor = Color.LightCoral
                End If
            End If

            If row.Cells("Avg Value (Previous)").Value Is DBNull.Value Or row.Cells("Avg Value (Current)").Value Is DBNull.Value Then
                row.Cells("Avg Value (Previous)").Style.BackColor = Color.LightCoral
                row.Cells("Avg Value (Current)").Style.BackColor = Color.LightCoral
            Else
                If row.Cells("Avg Value (Previous)").Value <> row.Cells("Avg Value (Current)").Value Then
                    row.Cells("Avg Value (Previous)").Style.BackColor = Color.LightCoral
                    row.Cells("Avg Value (Current)").Style.BackColor = Color.LightCoral
                End If
            End If

            If row.Cells("Sum Value (Previous)").Value Is DBNull.Value Or row.Cells("Sum Value (Current)").Value Is DBNull.Value Then
                row.Cells("Sum Value (Previous)").Style.BackColor = Color.LightCoral
                row.Cells("Sum Value (Current)").Style.BackColor = Color.LightCoral
            Else
                If row.Cells("Sum Value (Previous)").Value <> row.Cells("Sum Value (Current)").Value Then
                    row.Cells("Sum Value (Previous)").Style.BackColor = Color.LightCoral
                    row.Cells("Sum Value (Current)").Style.BackColor = Color.LightCoral
                End If
            End If


        Next
    End Function
    ''' <summary>
    ''' Set after the first visit to the Modification Summary tab, so the colouring pass runs only
    ''' once for each form instance.
    ''' </summary>
    Dim dgvModificationColorSet As Boolean = False

    ''' <summary>
    ''' Builds the Summary table if GeoDsetOrg lacks one, prepares and binds every grid, fills the
    ''' dashboards, loads the hazard list and attaches the edit handlers. All steps run inside one
    ''' Try, so an exception shows its message and skips every later step, which leaves
    ''' DataItemChangeAction False and the progress bar visible.
    ''' </summary>
    Private Sub Indices_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Me.FrmMeMdi = Me.MdiParent

            Dim DT As DataTable
            Dim SourceDR As DataRow()
            Dim SummaryDR, DbManageDR As DataRow

            ' The Summary table is added to the shared GeoDsetOrg and stays there, so it is built
            ' only once and later openings of this form reuse it with the statistics as they were
            ' when it was built.
            If GeoDsetOrg.Tables("Summary") Is Nothing Then
                DT = New DataTable("Summary")

                Call AddField_InDataSet(DT, "Type of Information (Table)", "System.String", "", "")
                Call AddField_InDataSet(DT, "Information (Field Name)", "System.String", "", "")
                Call AddField_InDataSet(DT, "Information (Field Description)", "System.String", "", "")

                Call AddField_InDataSet(DT, "Min Value (Previous)", "System.Single", "", "")
                Call AddField_InDataSet(DT, "Min Value (Current)", "System.Single", "", "")

                Call AddField_InDataSet(DT, "Max Value (Previous)", "System.Single", "", "")
                Call AddField_InDataSet(DT, "Max Value (Current)", "System.Single", "", "")

                Call AddField_InDataSet(DT, "Avg Value (Previous)", "System.Single", "", "")
                Call AddField_InDataSet(DT, "Avg Value (Current)", "System.Single", "", "")

                Call AddField_InDataSet(DT, "Sum Value (Previous)", "System.Single", "", "")
                Call AddField_InDataSet(DT, "Sum Value (Current)", "System.Single", "", "")

                ' One candidate per metadata field that names a table and is not binary, ordered
                ' by table and then DisplayOrder, which also becomes the row order of the Summary
                ' grid.
                SourceDR = DBManageDset.Tables("DB_Management").Select("Tables is not null and DataType <> 'Byte[]'", "Tables,DisplayOrder")

                For i As Integer = 0 To SourceDR.Length - 1
                    DbManageDR = SourceDR(i)
                    ' The geometry field SHAPE never gets a summary row.
                    If DbManageDR("Field_Name") <> "SHAPE" Then
                        Dim ss As String

                        ' A field is listed only when its current Min is non-empty. That requires
                        ' the table and column to exist in GeoDsetOrg, the column to be numeric
                        ' rather than String, Boolean or DateTime, and at least one value to be
                        ' non-null. Fields that exist only in the previous version are therefore
                        ' left out.
                        If CalStatistic(GeoDsetOrg.Tables(DbManageDR("Tables")), DbManageDR("Field_Name"), "Min") <> "" Then
                            'DT will add in datatable
                            SummaryDR = DT.NewRow
                            SummaryDR("Type of Information (Table)") = DbManageDR("Tables")

                            SummaryDR("Information (Field Name)") = DbManageDR("Field_Name")
                            SummaryDR("Information (Field Description)") = DbManageDR("Display_Name")

                            ' Each statistic is assigned as text into a Single column, which the
                            ' DataRow converts. An empty result leaves the cell DBNull, and
                            ' SetColorOndgvModification then marks that pair.
                            ss = CalStatistic(GeoDsetOrg.Tables(DbManageDR("Tables")), DbManageDR("Field_Name"), "Min")
                            If ss <> "" Then SummaryDR("Min Value (Current)") = ss
                            ss = CalStatistic(GeoDsetOrg.Tables(DbManageDR("Tables")), DbManageDR("Field_Name"), "Max")
                            If ss <> "" Then SummaryDR("Max Value (Current)") = ss
                            ss = CalStatistic(GeoDsetOrg.Tables(DbManageDR("Tables")), DbManageDR("Field_Name"), "Avg")
                            If ss <> "" Then SummaryDR("Avg Value (Current)") = ss
                            ss = CalStatistic(GeoDsetOrg.Tables(DbManageDR("Tables")), DbManageDR("Field_Name"), "Sum")
                            If ss <> "" Then SummaryDR("Sum Value (Current)") = ss

                            ' Previous values come from the same table and field in GeoDsetPre.
                            ' When that dataset has no such table, CalStatistic receives Nothing
                            ' and returns empty, so all four previous cells stay DBNull.
                            ss = CalStatistic(GeoDsetPre.Tables(DbManageDR("Tables")), DbManageDR("Field_Name"), "Min")
                            If ss <> "" Then SummaryDR("Min Value (Previous)") = ss
                            ss = CalStatistic(GeoDsetPre.Tables(DbManageDR("Tables")), DbManageDR("Field_Name"), "Max")
                            If ss <> "" Then SummaryDR("Max Value (Previous)") = ss
                            ss = CalStatistic(GeoDsetPre.Tables(DbManageDR("Tables")), DbManageDR("Field_Name"), "Avg")
                            If ss <> "" Then SummaryDR("Avg Value (Previous)") = ss
                            ss = CalStatistic(GeoDsetPre.Tables(DbManageDR("Tables")), DbManageDR("Field_Name"), "Sum")
                            If ss <> "" Then SummaryDR("Sum Value (Previous)") = ss

                            DT.Rows.Add(SummaryDR)
                        End If
                    End If
                Next
                GeoDsetOrg.Tables.Add(DT)
                DT = Nothing
            End If
            ' Progress steps here are added to a running total, not set. SetSettingDGV defines the
            ' grid columns from DB_Management before any grid receives its DataSource below.
            Me.SetPercentages(2)
            'Set setting for Datagridview
            Me.SetSettingDGV(Me.tabIndices)

            Me.SetPercentages(8)

            ' Binding the settlement table through VCTB; SetPercentages steps between grids keep
            ' the bar moving during the slow column setup.
            Me.dgvVC.AutoGenerateColumns = True
            Me.VCTB.DataSource = GeoDsetOrg
            Me.VCTB.DataMember = GeoDsetOrg.Tables("Settlement").TableName
            Me.dgvVC.DataSource = Me.VCTB
            ' SHAPE is hidden only when binding produced such a column, so tables without it cause
            ' no error.
            If Me.dgvVC.Columns("SHAPE") IsNot Nothing Then
                Me.dgvVC.Columns("SHAPE").Visible = False
            End If

            'Set Filter Popup for datagridview
            AddHandler_Into_DGV(Me.dgvVC)

            Me.SetPercentages(8)
            ' Settlement names are sized to their full content; the column is frozen later, in the
            ' Activated handler.
            Me.dgvVC.Columns("stlmnt_n_en").AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells

            ''Activity Zone
            Me.dgvAZ.AutoGenerateColumns = True
            AZBS.DataSource = GeoDsetOrg
            AZBS.DataMember = GeoDsetOrg.Tables("activity_Zone").TableName
            Me.dgvAZ.DataSource = AZBS
            AddHandler_Into_DGV(Me.dgvAZ)
            Me.SetPercentages(8)
            Me.dgvAZ.Columns("az_n_en").AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            If Me.dgvAZ.Columns("SHAPE") IsNot Nothing Then
                Me.dgvAZ.Columns("SHAPE").Visible = False
            End If

            ''Living Zone
            Me.dgvLZ.AutoGenerateColumns = True
            LZBS.DataSource = GeoDsetOrg
            LZBS.DataMember = GeoDsetOrg.Tables("living_Zone").TableName
            Me.dgvLZ.DataSource = LZBS
            AddHandler_Into_DGV(Me.dgvLZ)
            Me.SetPercentages(8)
            Me.dgvLZ.Columns("lz_n_en").AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            If Me.dgvLZ.Columns("SHAPE") IsNot Nothing Then
                Me.dgvLZ.Columns("SHAPE").Visible = False
            End If

            ''Hazard Zone

            If MessageBox.Show("Do you want to load hazard zone and infrastructure data? By selecting no, it is make process fast. ", "Question", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then


                ' The hazard zone and infrastructure grids are bound only on Yes. On No, dgvHZ and
                ' dgvInf keep no data source, and the later steps aimed at them have no rows or
                ' columns to work on.
                Me.dgvHZ.AutoGenerateColumns = True
                HZBS.DataSource = GeoDsetOrg
                HZBS.DataMember = GeoDsetOrg.Tables("Hazard_Zones").TableName
                Me.dgvHZ.DataSource = HZBS
                AddHandler_Into_DGV(Me.dgvHZ)
                Me.SetPercentages(8)
                Me.dgvHZ.Columns("site_name").AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                If Me.dgvHZ.Columns("SHAPE") IsNot Nothing Then
                    Me.dgvHZ.Columns("SHAPE").Visible = False
                End If

                ''Infrastructure
                Me.dgvInf.AutoGenerateColumns = True
                InfBS.DataSource = GeoDsetOrg
                InfBS.DataMember = GeoDsetOrg.Tables("Infra_exposure").TableName
                Me.dgvInf.DataSource = InfBS
                AddHandler_Into_DGV(Me.dgvInf)
                Me.SetPercentages(8)
                Me.dgvInf.Columns("stlmnt_n_en").AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                Me.dgvInf.Columns("name").AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                If Me.dgvInf.Columns("SHAPE") IsNot Nothing Then
                    Me.dgvInf.Columns("SHAPE").Visible = False
                End If
            End If


            ''Modification
            System.Windows.Forms.Application.DoEvents()

            ' The Summary grid is bound straight to the table, with no BindingSource and no filter
            ' or sort handlers.
            Me.dgvModification.DataSource = GeoDsetOrg.Tables("Summary")

            ' Zone grids hide their geometry length and area columns; HideDgvColumns skips any
            ' name a grid lacks.
            Call HideDgvColumns(Me.dgvAZ, "SHAPE_Length,SHAPE_Area")
            Call HideDgvColumns(Me.dgvLZ, "SHAPE_Length,SHAPE_Area")
            Call HideDgvColumns(Me.dgvHZ, "SHAPE_Length,SHAPE_Area")


            ' Both dashboard grids are filled from each dataset's Dashboard table, sorted by ID.
            Call modGeoDB.FillGrid_WithCheck(GeoDsetOrg, "Dashboard", Me.dgvDB_New, "ID", System.ComponentModel.ListSortDirection.Ascending)

            Call modGeoDB.FillGrid_WithCheck(GeoDsetPre, "Dashboard", Me.dgvDB_OLD, "ID", System.ComponentModel.ListSortDirection.Ascending)



            ' UpdateDashboard overwrites the same nine cells for every hazard, so after this loop
            ' each Dashboard table holds the counts of the last hazard in Hazard_Master. The
            ' previous dataset is skipped while it has no tables.
            For Each rw2 As DataRow In GeoDsetOrg.Tables("Hazard_Master").Rows
                Call UpdateDashboard(GeoDsetOrg.Tables("Dashboard"), GeoDsetOrg, rw2("hzd_type"))
                If GeoDsetPre.Tables.Count <> 0 Then
                    Call UpdateDashboard(GeoDsetPre.Tables("Dashboard"), GeoDsetPre, rw2("hzd_type"))
                End If
            Next

            Me.SetPercentages(5)


            ' Fills the hazard selector with hzd_type values shown by Hazard_Name; changing the
            ' selection recomputes both dashboards through cmbHazard_SelectedValueChanged.
            Call DCommon.Fill_ListOrCombo_Box(Me.cmbHazard, GeoDsetOrg.Tables("Hazard_Master"), "hzd_type", "Hazard_Name", "", "")

            ' Edits to the activity and living zone tables go through Column_Changing, which
            ' records the old value, and Column_Changed, which checks the new one. The tables
            ' belong to the shared dataset, so frmIndices_FormClosed detaches these handlers.
            AddHandler GeoDsetOrg.Tables("activity_Zone").ColumnChanged, AddressOf Column_Changed
            AddHandler GeoDsetOrg.Tables("activity_Zone").ColumnChanging, AddressOf Column_Changing
            AddHandler GeoDsetOrg.Tables("living_Zone").ColumnChanged, AddressOf Column_Changed
            AddHandler GeoDsetOrg.Tables("living_Zone").ColumnChanging, AddressOf Column_Changing

            ' Validation is switched on only now, after all setup, so nothing written during
            ' loading is range-checked.
            Me.DataItemChangeAction = True
            ' Hides the bar once loading has succeeded; the next SetPercentages call therefore
            ' restarts the total from 0.
            Me.FrmMeMdi.Pro.Visible = False


        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub
    ''' <summary>
    ''' Adds a step to the progress shown on the parent's bar and status strip. When the bar is
    ''' hidden, it is shown again and the total restarts at 0. A step of zero or less, including the
    ''' omitted default, is raised to 0.0001 before it is added. A total above 100 drops back to 90,
    ''' so the bar never fills during a long run. Example: a total of 95 plus a step of 8 gives 103,
    ''' which is shown as 90 %. An error shows its message, and the function then returns False.
    ''' </summary>
    Private Function SetPercentages(Optional ByVal UserPer As Single = Nothing) As Boolean
        Try
            'if not visible then make visible true and Set Percentages to zero.
            If Me.FrmMeMdi.Pro.Visible = False Then
                Me.FrmMeMdi.Pro.Visible = True
                Me.Percentages = 0
            End If

            'If user passes 0 or less as percentage then percentage value will increase slightly.
            If UserPer <= 0 Then
                UserPer = 0.0001
            End If

            'if user passes nothing then Percentage value will be reset.
            If UserPer = Nothing Then
                Me.Percentages = UserPer
            Else
                Me.Percentages += UserPer
            End If

            'Check percentage has reached to 100 or Not. if 100 then set 90
            If Me.Percentages > 100 Then
                Me.Percentages = 90
            Else

            End If
            'Set Percentage values.
            Dim MyPer As Byte = Me.Percentages
            Me.FrmMeMdi.StatusStrip.Items("status").Text = MyPer & " %"
            Me.FrmMeMdi.Pro.Value = MyPer
            ' DoEvents lets the bar and label repaint during the long loops on the UI thread that
            ' call this.
            System.Windows.Forms.Application.DoEvents()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Hides each column named in a comma-separated list. Names are not trimmed, so "SHAPE_Length,
    ''' SHAPE_Area" would look for " SHAPE_Area" with a leading space. Names the grid lacks are
    ''' skipped, which covers every name on a grid with no columns. Always returns True.
    ''' </summary>
    Private Function HideDgvColumns(ByVal dgv As DataGridView, ByVal ColumnsName As String) As Boolean
        Dim myarr(-1) As String
        myarr = ColumnsName.Split(",")
        For Each s As String In myarr
            If dgv.Columns(s) IsNot Nothing Then
                dgv.Columns(s).Visible = False
            End If
        Next
        Return True
    End Function

    Private Function BuildLingQuery(ByVal tDT As DataTable) As DataTable

        Return Nothing

    End Function

    ''' <summary>
    ''' For each DB_Management row that has an ExecuteScript, writes into every row of the named
    ''' table the result of DataTable.Compute over that script. Compute evaluates an aggregate over
    ''' the whole table, so every row gets the same value, for example the SUM of the column over
    ''' all rows. DataItemChangeAction is held False throughout, so Column_Changed does not
    ''' range-check these writes, and it is set True once all tables are done.
    ''' </summary>
    Private Function UpdateIndices() As Boolean
        Dim TotRecord As Double = 0
        Dim TotUpdate As Double = 0
        Dim DR As DataRow()


        DR = DBManageDset.Tables("DB_Management").Select("ExecuteScript is not null")
        For Each rw As DataRow In DR
            TotRecord += 1
            For Each tDR As DataRow In GeoDsetOrg.Tables(rw("Tables")).rows
                TotUpdate += 1
                'add field value in Index field based on execute script which is defined in column Dashboard_Management Form
                Me.DataItemChangeAction = False
                System.Windows.Forms.Application.DoEvents()
                ' The empty filter argument makes Compute run over all rows of the table.
                tDR(rw("Field_Name")) = GeoDsetOrg.Tables(rw("Tables")).Compute(rw("ExecuteScript"), "")
            Next
        Next
        Me.DataItemChangeAction = True
        Return True

    End Function

    ''' <summary>
    ''' Range check for edits in the activity and living zone tables. The gate flag is cleared on
    ''' entry because writing the old value back below changes the column again and raises this
    ''' event once more; with the flag False, that second call exits at once.
    ''' </summary>
    Private Sub Column_Changed(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        If Me.DataItemChangeAction = False Then Exit Sub
        Me.DataItemChangeAction = False

        System.Windows.Forms.Application.DoEvents()

        ' With On Error Resume Next, a failing statement is skipped, so execution always reaches
        ' the last line, which sets the gate back to True.
        On Error Resume Next

        Dim tDT As DataTable = CType(sender, DataTable)

        Dim LayerName As String = String.Empty
        Dim ColumnWithoutExp As String = e.Column.ColumnName

        ' A null proposal becomes the empty string before the range check.
        If e.ProposedValue Is DBNull.Value Then
            e.ProposedValue = ""
        End If


        ' Columns whose caption carries the ~!@#$ marker are the ones btnCalculation took the
        ' Expression from, and they skip the check. For any other column, a value below 0 or above
        ' 100 shows a message and is replaced with DataOldItem; for example, typing 150 over 40
        ' brings back 40.
        If e.Column.Caption.Contains("~!@#$") = False Then
            If e.ProposedValue < 0 Or e.ProposedValue > 100 Then
                MessageBox.Show("Kindly enter value within 0 to 100", "Message", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                e.Row(e.Column) = Me.DataOldItem
            End If
        End If

        Me.DataItemChangeAction = True

    End Sub

    Private Sub frmIndices_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' The shared tables outlive the form, so the validation attached in Indices_Load is
        ' detached here. A table that is gone by now is skipped.
        On Error Resume Next
        RemoveHandler GeoDsetOrg.Tables("activity_Zone").ColumnChanged, AddressOf Column_Changed
        RemoveHandler GeoDsetOrg.Tables("activity_Zone").ColumnChanging, AddressOf Column_Changing
        RemoveHandler GeoDsetOrg.Tables("living_Zone").ColumnChanged, AddressOf Column_Changed
        RemoveHandler GeoDsetOrg.Tables("living_Zone").ColumnChanging, AddressOf Column_Changing
    End Sub

    ''' <summary>
    ''' Runs before every change in the two zone tables and keeps the cell's current value as text.
    ''' It is not gated by DataItemChangeAction, so it also fires for UpdateIndices writes and for
    ''' the restore done in Column_Changed.
    ''' </summary>
    Private Sub Column_Changing(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Me.DataOldItem = e.Row(e.Column.ColumnName).ToString
    End Sub

    ''' <summary>
    ''' Binds the given combo column to tDT, with ValueMember as the stored value and
    ''' DisplayMemberEng as the shown text, and returns the same column object. Header, property
    ''' name and tooltip are assigned their own values, so they stay unchanged. On error, the
    ''' message is shown and Nothing is returned.
    ''' </summary>
    Function AddNewColumnIn_DataGridView(ByVal tDT As DataTable, ByVal dgvColumn As DataGridViewComboBoxColumn, ByVal DisplayMemberEng As String, ByVal ValueMember As String, ByVal ColumnName As String, Optional ByVal SqlCriteria As String = "", Optional ByVal SortColumn As String = "") As DataGridViewComboBoxColumn
        Try

            With dgvColumn
                .HeaderText = dgvColumn.HeaderText
                .DataPropertyName = dgvColumn.DataPropertyName
                .ToolTipText = dgvColumn.ToolTipText

                With dgvColumn
                    .DataSource = tDT
                    .ValueMember = ValueMember
                    .DisplayMember = DisplayMemberEng
                End With
            End With

            Return dgvColumn
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Source is table and current user work on Old version?
    ''' </summary>
    ''' <remarks></remarks>
    Private Function CalStatisticFromTable(ByVal SourceDT As DataTable, ByVal CurCulumn As String) As String
        ' Builds the tooltip summary text for one column. Numeric columns give "Sum s, Min a, Max
        ' b, Avg c", DateTime columns give "Min a, Max b", and String, Boolean, SHAPE, or a
        ' missing table or column give an empty string. Example: values 2, 4 and 6 give "Sum 12,
        ' Min 2, Max 6, Avg 4".
        Dim tDGVColumn As DataColumn

        Dim ColumnValue As String = String.Empty

        If SourceDT Is Nothing Then Return ColumnValue
        If SourceDT.Columns(CurCulumn) Is Nothing Then Return ColumnValue
        tDGVColumn = SourceDT.Columns(CurCulumn)
        If tDGVColumn Is Nothing Then Return ColumnValue

        System.Windows.Forms.Application.DoEvents()

        If CurCulumn <> "SHAPE" Then
            Dim sColumnType As String = tDGVColumn.DataType.FullName

            Select Case sColumnType


                Case System.Type.GetType("System.String").FullName
                Case System.Type.GetType("System.Boolean").FullName

                Case System.Type.GetType("System.DateTime").FullName

                    ColumnValue += ", Min " & SourceDT.Compute("MIN([" + CurCulumn + "])", "")
                    ColumnValue += ", Max " & SourceDT.Compute("MAX([" + CurCulumn + "])", "")
                Case Else
                    ColumnValue += ", Sum " & SourceDT.Compute("SUM([" + CurCulumn + "])", "")
                    ColumnValue += ", Min " & SourceDT.Compute("MIN([" + CurCulumn + "])", "")
                    ColumnValue += ", Max " & SourceDT.Compute("MAX([" + CurCulumn + "])", "")
                    ColumnValue += ", Avg " & SourceDT.Compute("AVG([" + CurCulumn + "])", "")

            End Select
        End If
        ' Every part is written with a leading ", ", and this removes the two characters in front
        ' of the first part.
        If ColumnValue.Length >= 1 Then ColumnValue = ColumnValue.Remove(0, 2)

        Return ColumnValue

    End Function

    ''' <summary>
    ''' Source is datatable and user working on current version?
    ''' </summary>
    ''' <remarks></remarks>
    Private Function CalStatistic(ByVal SourceDT As DataTable, ByVal CurCulumn As String, Optional ByVal SummaryType As String = "Avg") As String
        ' Returns one aggregate over a column as text, with SummaryType naming it (Min, Max, Avg
        ' or Sum); it feeds the Summary table. The result is an empty string for a missing table
        ' or column, for String and Boolean columns, and for DateTime columns, whose computed
        ' result is not kept. It is also empty when the aggregate is DBNull because the table is
        ' empty or every value is null. Example: values 1, 3 and null with "Avg" give "2".
        Dim tDGVColumn As DataColumn

        Dim ColumnValue As String = String.Empty

        If SourceDT Is Nothing Then Return ColumnValue
        If SourceDT.Columns(CurCulumn) Is Nothing Then Return ColumnValue
        tDGVColumn = SourceDT.Columns(CurCulumn)
        If tDGVColumn Is Nothing Then Return ColumnValue

        Dim sColumnType As String = tDGVColumn.DataType.FullName
        System.Windows.Forms.Application.DoEvents()

        Select Case sColumnType


            Case System.Type.GetType("System.String").FullName
            Case System.Type.GetType("System.Boolean").FullName

            Case System.Type.GetType("System.DateTime").FullName

                SourceDT.Compute(SummaryType + "([" + CurCulumn + "])", "")
            Case Else
                ' IIf evaluates both of its branches, so Compute runs twice here; the first result
                ' only decides between the aggregate and the empty string.
                ColumnValue = IIf(SourceDT.Compute(SummaryType + "([" + CurCulumn + "])", "") IsNot DBNull.Value, SourceDT.Compute(SummaryType + "([" + CurCulumn + "])", ""), "")

        End Select
        Return ColumnValue

    End Function

    ''' <summary>
    ''' Walks the control tree under MyCtl depth-first and prepares every AdvancedDataGridView it
    ''' finds. A grid's Tag names its table in both DB_Management and GeoDsetOrg. One column is
    ''' created per metadata row for that table, in DisplayOrder. The grid tagged Modification gets
    ''' no columns here, only the common settings below. Returns True after a full walk; an
    ''' exception shows a message and returns False, which leaves the remaining controls unprepared.
    ''' </summary>
    Private Function SetSettingDGV(ByVal MyCtl As Control) As Boolean
        Dim tDGV As AdvancedDataGridView
        Try

            For Each ctl As Control In MyCtl.Controls

                ' The type test only guards the grid setup; any control with children is still
                ' descended into at the end of the loop body.
                If TypeOf ctl Is AdvancedDataGridView Or TypeOf ctl Is System.Windows.Forms.TabControl Or TypeOf ctl Is SplitContainer Or TypeOf ctl Is SplitterPanel Or TypeOf ctl Is Panel Then
                    If TypeOf ctl Is AdvancedDataGridView Then
                        tDGV = ctl
                        Me.SetPercentages(2)
                        System.Windows.Forms.Application.DoEvents()
                        If tDGV.Tag <> "Modification" Then
                            ' The Tag is placed in single quotes inside the Select filter, e.g.
                            ' Tables='Settlement'.
                            For Each rw As DataRow In DBManageDset.Tables("DB_Management").Select("Tables='" & tDGV.Tag & "'", "Tables, DisplayOrder")

                                System.Windows.Forms.Application.DoEvents()
                                Dim objColumn As Object = New Object

                                ' A null dgvColumnType is written back as "" into the shared
                                ' DB_Management row, and such a row then gets a plain text column.
                                If rw("dgvColumnType") Is DBNull.Value Then
                                    rw("dgvColumnType") = ""
                                End If

                                Select Case rw("dgvColumnType")

                                    Case "Text"
                                        objColumn = New DataGridViewTextBoxColumn
                                    ' Lookup columns take their items from the DBManageDset table
                                    ' that ListItemTable names (trimmed), store ListValueField and
                                    ' show ListDisplayField. DisplayStyle Nothing draws the cell
                                    ' without a dropdown button.
                                    Case "ComboBox"
                                        objColumn = New DataGridViewComboBoxColumn
                                        objColumn.DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing
                                        objColumn.FlatStyle = FlatStyle.Popup
                                        objColumn.DataSource = DBManageDset.Tables(rw("ListItemTable").ToString.Trim)
                                        objColumn.ValueMember = rw("ListValueField")
                                        objColumn.DisplayMember = rw("ListDisplayField")
                                    Case Else
                                        objColumn = New DataGridViewTextBoxColumn
                                End Select


                                objColumn.HeaderText = rw("Display_Name")

                                '' Create a field in Dgv ToolTipText 
                                If GeoDsetPre.Tables.Count > 0 Then
                                    ' The tooltip with current and previous summaries is set only
                                    ' when a previous dataset is loaded; otherwise the column has
                                    ' no tooltip.
                                    objColumn.ToolTipText = rw("Caption") & vbCrLf & "Current Summary: " & Me.CalStatisticFromTable(GeoDsetOrg.Tables(tDGV.Tag), rw("Field_Name")) & vbCrLf & "Previous Summary: " & Me.CalStatisticFromTable(GeoDsetPre.Tables(tDGV.Tag), rw("Field_Name"))
                                End If

                                objColumn.ReadOnly = rw("ReadOnly")
                                objColumn.Name = rw("Field_Name")
                                objColumn.DataPropertyName = rw("Field_Name")

                                ' The cell value type follows the data column when GeoDsetOrg has
                                ' that column.
                                If GeoDsetOrg.Tables(tDGV.Tag).Columns(rw("Field_Name")) IsNot Nothing Then
                                    objColumn.ValueType = GeoDsetOrg.Tables(tDGV.Tag).Columns(rw("Field_Name")).DataType
                                End If


                                ' A null VisibleField is stored back as True, so fields are shown
                                ' by default. Visibility is applied only when the global
                                ' VisibleAllColumns is False; otherwise every column stays
                                ' visible.
                                If rw("VisibleField") Is DBNull.Value Then rw("VisibleField") = True
                                If VisibleAllColumns = False Then objColumn.Visible = rw("VisibleField")

                                ' Double fields show two to four decimals: 3.14159 shows as 3.1416
                                ' and 2 shows as 2.00.
                                If rw("DataType") = "System.Double" Or rw("DataType") = "Double" Then
                                    objColumn.DefaultCellStyle.Format = "0.00##"
                                End If

                                ' Columns are matched by Name, so a field already on the grid is
                                ' not added twice.
                                If tDGV.Columns(objColumn.name) Is Nothing Then tDGV.Columns.Add(objColumn)
                                System.Windows.Forms.Application.DoEvents()

                            Next
                        End If

                        tDGV.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.EnableResizing
                        tDGV.RowHeadersVisible = False
                        ' Grids start closed to typing; btnCalculation switches the activity and
                        ' living zone grids to keystroke editing and back.
                        tDGV.EditMode = DataGridViewEditMode.EditProgrammatically
                        tDGV.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
                        tDGV.ScrollBars = ScrollBars.Both
                        tDGV.SelectionMode = DataGridViewSelectionMode.FullRowSelect
                        tDGV.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
                        tDGV.EnableHeadersVisualStyles = True

                        'lets allow users to change the display order of columns
                        tDGV.AllowUserToOrderColumns = True
                        tDGV.AllowUserToResizeColumns = True
                        tDGV.AllowUserToAddRows = False
                        tDGV.AlternatingRowsDefaultCellStyle.BackColor = Color.LightGray
                        tDGV.CellBorderStyle = DataGridViewCellBorderStyle.Raised
                        tDGV.ShowCellToolTips = True
                    End If
                End If
                If ctl.HasChildren Then Call Me.SetSettingDGV(ctl)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
        Return False
    End Function


    ''' <summary>
    ''' Handles the combo cell error raised when a cell's value is not among the column's items,
    ''' recognised by its exact English message text. The value is added to the column's Items and
    ''' the exception is suppressed, so the cell shows the value instead of raising an error. Other
    ''' errors, and values already in the list, keep the default handling.
    ''' </summary>
    Private Sub dgvAZ_DataError(sender As Object, e As DataGridViewDataErrorEventArgs)

        If e.Exception.Message = "DataGridViewComboBoxCell value is not valid." Then
            Dim value As Object = dgvAZ.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
            Dim cboColumn As DataGridViewComboBoxColumn = CType(dgvAZ.Columns(e.ColumnIndex), DataGridViewComboBoxColumn)
            If Not cboColumn.Items.Contains(value) Then
                cboColumn.Items.Add(value) 'populate the comboboxcell's dropdown with the cell's value
                e.ThrowException = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Toggles editing of the activity and living zone grids, with the button text holding the
    ''' state. Turning editing on moves every column Expression of GeoDsetOrg into its Caption
    ''' behind the ~!@#$ marker and clears the Expression, so the column keeps its last computed
    ''' values but accepts edits; for example, Expression "a*b" becomes Caption "~!@#$a*b". Turning
    ''' editing off restores each Expression from the caption, which makes those columns computed
    ''' again, and then rebuilds the dashboard.
    ''' </summary>
    Private Sub btnCalculation_Click(sender As Object, e As EventArgs) Handles btnCalculation.Click
        Dim tDC As DataColumn


        'update Caption field of column field. 
        For Each tDT As DataTable In GeoDsetOrg.Tables
            ' The button text is read before it is flipped below, so the loop acts on the state
            ' being left. After an Expression is restored, the caption keeps its marker, so
            ' Column_Changed goes on skipping the range check for that column.
            For Each tDC In tDT.Columns
                If Me.btnCalculation.Text = "Enable Editing" Then
                    If tDC.Expression <> "" Then
                        tDC.Caption = "~!@#$" + tDC.Expression
                        tDC.Expression = ""
                    End If
                ElseIf Me.btnCalculation.Text = "Disable Editing" Then
                    If tDC.Caption.Contains("~!@#$") Then
                        tDC.Expression = tDC.Caption.Replace("~!@#$", "")
                    End If
                End If
                System.Windows.Forms.Application.DoEvents()
            Next
        Next

        If Me.btnCalculation.Text = "Enable Editing" Then
            Me.btnCalculation.Text = "Disable Editing"
            'Authorize user to modify the record


            Me.dgvAZ.EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2
            Me.dgvLZ.EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2

            ' Saving and Word export stay disabled while editing is on, and are enabled again when
            ' it is turned off.
            Me.btnSave.Enabled = False
            Me.btnExportWord.Enabled = False

        Else
            Me.btnCalculation.Text = "Enable Editing"
            Me.dgvAZ.EditMode = DataGridViewEditMode.EditProgrammatically
            Me.dgvLZ.EditMode = DataGridViewEditMode.EditProgrammatically
            Me.dgvAZ.Refresh()
            Me.dgvLZ.Refresh()

            ' Only GeoDsetOrg's dashboard is recomputed, for the hazard currently selected in
            ' cmbHazard.
            Call UpdateDashboard(GeoDsetOrg.Tables("Dashboard"), GeoDsetOrg, Me.cmbHazard.SelectedValue)
            Me.btnSave.Enabled = True
            Me.btnExportWord.Enabled = True

        End If
    End Sub

    ''' <summary>
    ''' Fills the 3x3 grid of counts in DashboardDT. Rows 0, 1 and 2 hold settlements with
    ''' &lt;Hazard&gt;_Vulnerability up to 0.3, above 0.3 up to 0.6, and above 0.6. The ExpLow,
    ''' ExpMedium and ExpHigh columns split &lt;Hazard&gt;_Exposure at one third and two thirds of a
    ''' scale. Column names are built by putting the hazard code in front of _Exposure and
    ''' _Vulnerability, so Settlement needs both columns for every hazard passed in. Returns False
    ''' without changes when the dataset has no tables.
    ''' </summary>
    Private Function UpdateDashboard(ByVal DashboardDT As DataTable, ByVal DashboardDset As DataSet, ByVal Hazard As String) As Boolean

        If DashboardDset.Tables.Count = 0 Then Return False

        Dim dSet As DataSet = DashboardDset
        Dim TotSettlement As Int16 = dSet.Tables("Settlement").Rows.Count
        Dim TotExp As Single = 0

        ' The exposure scale is 3 for mhz and 0.9 for any other hazard, which gives band edges 1
        ' and 2, or 0.3 and 0.6. Example: for mhz, a settlement with exposure 1.5 and
        ' vulnerability 0.7 is counted in row 2 under ExpMedium.
        If Hazard <> "mhz" Then
            TotExp = 0.9
        Else
            TotExp = 3
        End If

        ' Each cell is the number of rows returned by a DataTable.Select over Settlement; a
        ' settlement with a null exposure or vulnerability matches no condition and is counted in
        ' no cell.
        DashboardDT.Rows(0)("ExpLow") = dSet.Tables("Settlement").Select(Hazard + "_Exposure<=" & TotExp / 3 & " and " & Hazard + "_Vulnerability<=0.3").Count
        DashboardDT.Rows(0)("ExpMedium") = dSet.Tables("Settlement").Select("(" & Hazard + "_Exposure >" & TotExp / 3 & " and " + Hazard + "_Exposure <=" & TotExp / 3 * 2 & ") and " & Hazard + "_Vulnerability<=0.3").Count
        DashboardDT.Rows(0)("ExpHigh") = dSet.Tables("Settlement").Select(Hazard + "_Exposure>" & TotExp / 3 * 2 & " and " & Hazard + "_Vulnerability<=0.3").Count

        DashboardDT.Rows(1)("ExpLow") = dSet.Tables("Settlement").Select(Hazard + "_Exposure<=" & TotExp / 3 & " and (" & Hazard + "_Vulnerability> 0.3 and " & Hazard + "_Vulnerability<=0.6)").Count
        DashboardDT.Rows(1)("ExpMedium") = dSet.Tables("Settlement").Select("(" & Hazard + "_Exposure > " & TotExp / 3 & " and " & Hazard + "_Exposure <= " & TotExp / 3 * 2 & ") and (" & Hazard + "_Vulnerability> 0.3 and " & Hazard + "_Vulnerability<=0.6)").Count
        DashboardDT.Rows(1)("ExpHigh") = dSet.Tables("Settlement").Select(Hazard + "_Exposure> " & TotExp / 3 * 2 & " and (" & Hazard + "_Vulnerability> 0.3 and " & Hazard + "_Vulnerability<=0.6)").Count

        DashboardDT.Rows(2)("ExpLow") = dSet.Tables("Settlement").Select(Hazard + "_Exposure<=" & TotExp / 3 & " and " & Hazard + "_Vulnerability> 0.6").Count
        DashboardDT.Rows(2)("ExpMedium") = dSet.Tables("Settlement").Select("(" & Hazard + "_Exposure > " & TotExp / 3 & " and " & Hazard + "_Exposure <= " & TotExp / 3 * 2 & ") and " & Hazard + "_Vulnerability> 0.6").Count
        DashboardDT.Rows(2)("ExpHigh") = dSet.Tables("Settlement").Select(Hazard + "_Exposure> " & TotExp / 3 * 2 & " and " & Hazard + "_Vulnerability> 0.6").Count

        Return True

    End Function

    ''' <summary>
    ''' Hooks the ADGV filter and sort events so each grid's filter and sort strings are applied to
    ''' its BindingSource; the grid must be bound to a BindingSource for the handlers to work.
    ''' Always returns True.
    ''' </summary>
    Private Function AddHandler_Into_DGV(ByVal DGV As AdvancedDataGridView) As Boolean

        AddHandler DGV.FilterStringChanged, AddressOf dgv_FilterStringChanged
        AddHandler DGV.SortStringChanged, AddressOf dgv_SortStringChanged
        Return True
    End Function

    ''' <summary>
    ''' Forwards the grid and its new filter string to FilterDGV, which also carries settlement
    ''' filters over to the zone grids.
    ''' </summary>
    Private Sub dgv_FilterStringChanged(ByVal sender As Object, ByVal e As EventArgs)
        ''This event is raised when filter popup is close.

        Dim dgv As AdvancedDataGridView = sender
        Dim FilterString As String = dgv.FilterString
        Call Me.FilterDGV(dgv, FilterString)
    End Sub

    ''' <summary>
    ''' Applies FilterString to the grid's own BindingSource and enables Clear Filter only for a
    ''' non-empty filter. When the grid is dgvVC, it also carries the settlement selection over to
    ''' the activity, living and hazard zone grids; the infrastructure grid is not filtered. On
    ''' Error Resume Next skips any failing statement, such as one for a zone grid without a
    ''' BindingSource, and goes on with the rest.
    ''' </summary>
    Private Function FilterDGV(ByVal dgv As AdvancedDataGridView, ByVal FilterString As String) As Boolean
        On Error Resume Next

        Dim bsDGV As BindingSource

        ' The grid's DataSource is expected to be the BindingSource set in Indices_Load, and that
        ' BindingSource receives the filter.
        bsDGV = dgv.DataSource
        bsDGV.Filter = FilterString

        If FilterString <> "" Then
            Me.btnClearFilter.Enabled = True
        Else
            Me.btnClearFilter.Enabled = False
        End If


        ' Contains is case sensitive. A filter that names lowercase dorvomex_id is copied
        ' unchanged to the zone grids; any other non-empty filter goes through the key list below.
        If dgv.Name = "dgvVC" And FilterString.Contains("dorvomex_id") Then
            bsDGV = Me.dgvAZ.DataSource
            bsDGV.Filter = FilterString

            bsDGV = Me.dgvLZ.DataSource
            bsDGV.Filter = FilterString

            bsDGV = Me.dgvHZ.DataSource
            bsDGV.Filter = FilterString

        ElseIf dgv.Name = "dgvVC" And FilterString <> "" Then
            Dim Filter As String = String.Empty
            ' dgvVC.Rows now holds only the settlements that passed the filter set above, so the
            ' zone grids follow exactly the settlements left visible.
            For Each rw As DataGridViewRow In Me.dgvVC.Rows
                Filter = Filter & "," & rw.Cells("DORVOMEX_ID").Value
            Next
            ' No settlement left gives "DORVOMEX_ID=0", which matches no zone.
            If Filter = "" Then Filter = ",0"
            Filter = Filter.Substring(1, Filter.Length - 1)
            ' Example: ids 5 and 7 give "DORVOMEX_ID=5 OR DORVOMEX_ID=7". The values are unquoted,
            ' so the key must be numeric.
            Filter = "DORVOMEX_ID=" + Filter.Replace(",", " OR DORVOMEX_ID=")
            bsDGV = Me.dgvAZ.DataSource
            bsDGV.Filter = Filter

            bsDGV = Me.dgvLZ.DataSource
            bsDGV.Filter = Filter

            bsDGV = Me.dgvHZ.DataSource
            bsDGV.Filter = Filter


        ElseIf dgv.Name = "dgvVC" And FilterString = "" Then
            ' Clearing the settlement filter also clears all three zone grid filters.
            bsDGV = Me.dgvAZ.DataSource
            bsDGV.Filter = ""

            bsDGV = Me.dgvLZ.DataSource
            bsDGV.Filter = ""

            bsDGV = Me.dgvHZ.DataSource
            bsDGV.Filter = ""

        End If

        Return True
    End Function

    ''' <summary>
    ''' Applies the ADGV sort string to the grid's BindingSource, so the bound view does the
    ''' sorting.
    ''' </summary>
    Private Sub dgv_SortStringChanged(ByVal sender As Object, ByVal e As EventArgs)
        ''this is also raise when user will try to sorting yes
        Dim dgv As AdvancedDataGridView = sender
        Dim bsDGV As BindingSource

        bsDGV = dgv.DataSource
        bsDGV.Sort = dgv.SortString

    End Sub

    ''' <summary>
    ''' Recomputes both dashboards for the newly selected hazard code. It does nothing while the
    ''' combo has no data source or an empty value member.
    ''' </summary>
    Private Sub cmbHazard_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbHazard.SelectedValueChanged

        If cmbHazard.DataSource Is Nothing Then Exit Sub
        If Me.cmbHazard.ValueMember = "" Then Exit Sub

        Call UpdateDashboard(GeoDsetOrg.Tables("Dashboard"), GeoDsetOrg, Me.cmbHazard.SelectedValue)
        ' GeoDsetPre is not checked here; UpdateDashboard returns False at once when that dataset
        ' has no tables.
        Call UpdateDashboard(GeoDsetPre.Tables("Dashboard"), GeoDsetPre, Me.cmbHazard.SelectedValue)
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click

    End Sub

    ''' <summary>
    ''' Writes one report per selected settlement into a folder the user picks, by calling
    ''' MsWords.Export_Data_IntoWord with the settlement's dorvomex_id and both GeoDsetOrg and
    ''' GeoDsetUpd. Nothing is exported without a selected row, or when the folder dialog is
    ''' cancelled, because SelectedFolder then stays Nothing. The progress bar is hidden at the end
    ''' in every case.
    ''' </summary>
    Private Sub btnExportWord_Click(sender As Object, e As EventArgs) Handles btnExportWord.Click
        Me.SetPercentages(2)

        'if no given selection in settlement then not allow for export  data
        If Me.dgvVC.SelectedRows.Count > 0 Then
            Dim SelectedFolder As String
            Dim Chk As Object
            If Me.fldBrowse.ShowDialog() = Windows.Forms.DialogResult.OK Then SelectedFolder = Me.fldBrowse.SelectedPath

            If String.IsNullOrEmpty(SelectedFolder) = False Then
                ' DialogResult.Yes and MsgBoxResult.Yes share the value 6, so the comparison below
                ' matches a Yes answer and asks the exporter to open each report.
                Chk = MessageBox.Show("Do you want to open reports once it prepare?", "Question", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                For Each row As DataGridViewRow In Me.dgvVC.SelectedRows
                    'updating percentage progress when export data into word
                    MsWords.Export_Data_IntoWord(GeoDsetOrg, GeoDsetUpd, row.Cells("dorvomex_id").Value, SelectedFolder, IIf(Chk = MsgBoxResult.Yes, True, False), True)
                    ' The step is (row index x 100 / number selected) - 21, which SetPercentages
                    ' then adjusts. Example: with 2 rows selected, row index 0 gives -21, which is
                    ' raised to 0.0001, and row index 1 gives 29.
                    Me.SetPercentages((row.Index * 100) / Me.dgvVC.SelectedRows.Count - 1 - 20)
                Next
                MessageBox.Show("The reports has been prepared and stored at desired location.", "Intimation", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Else
            MessageBox.Show("Kindly select atleast one row from the village/settlement table in order to export data into Ms word / PDF file.", "Message", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

        Me.FrmMeMdi.Pro.Visible = False

    End Sub

    ''' <summary>
    ''' Narrows the grids to the selected settlements and flags, in the activity zone grid, every
    ''' cell whose value differs from the PositiveValue that DB_Management records for that field.
    ''' Only fields with a non-empty Activity_Name are checked, and null cells are skipped. A
    ''' flagged cell turns light sea green and gets the activity name as both tooltip and error
    ''' text. Example: if PositiveValue is 1 and a cell holds 0, that cell shows the field's
    ''' activity name.
    ''' </summary>
    Private Sub btnSuggestion_Click(sender As Object, e As EventArgs) Handles btnSuggestion.Click
        Dim FilterString As String = String.Empty
        System.Windows.Forms.Application.DoEvents()
        If Me.dgvVC.SelectedRows.Count > 0 Then
            For Each row As DataGridViewRow In Me.dgvVC.SelectedRows
                FilterString = FilterString & "," & row.Cells("dorvomex_id").Value
            Next
            ' Example: ids 4 and 9 give "([dorvomex_id] IN (4, 9))". The lowercase name sends it
            ' through the first branch of FilterDGV, so the zone grids get the same filter.
            FilterString = "([dorvomex_id] IN (" + FilterString.Substring(1, FilterString.Length - 1).Replace(",", ", ") + "))"
            Call Me.FilterDGV(Me.dgvVC, FilterString)
            System.Windows.Forms.Application.DoEvents()


            ' dgvAZ now shows only the zones of the selected settlements, because FilterDGV copied
            ' the settlement filter to it.
            For Each row As DataGridViewRow In Me.dgvAZ.Rows

                For Each dr As DataRow In DBManageDset.Tables("DB_Management").Select("Tables='Activity_Zone' and Activity_Name<>''")

                    If row.Cells(dr("Field_Name")).value IsNot DBNull.Value Then
                        If dr("PositiveValue") <> row.Cells(dr("Field_Name")).value Then
                            row.Cells(dr("Field_Name")).ToolTipText = dr("Activity_Name")
                            row.Cells(dr("Field_Name")).ErrorText = dr("Activity_Name")
                            row.Cells(dr("Field_Name")).Style.BackColor = Color.LightSeaGreen
                            System.Windows.Forms.Application.DoEvents()
                        End If
                    End If
                Next
            Next

            MessageBox.Show("Please see the village infomation in the activity zone table. The cells have been highlighted with different color.", "Suggestion", MessageBoxButtons.OK)

        Else
            MessageBox.Show("Kindly select atleast one row from the village/settlement table in order to get the suggestion for risk reduction intervention.", "Message", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    ''' <summary>
    ''' An empty filter on dgvVC also clears the three zone grid filters, through the last branch of
    ''' FilterDGV.
    ''' </summary>
    Private Sub btnClearFilter_Click(sender As Object, e As EventArgs) Handles btnClearFilter.Click
        Call Me.FilterDGV(Me.dgvVC, "")

    End Sub

    ''' <summary>
    ''' Compares the grid on the selected tab, row by row, with the previous version and marks
    ''' changed cells. If GeoDsetPre has no tables, the user may load it; declining ends the run and
    ''' hides the bar. Rows are paired through the tab's key column, and the two up-down controls
    ''' set how large a numeric change must be before it is marked.
    ''' </summary>
    Private Sub btnComparison_Click(sender As Object, e As EventArgs) Handles btnComparison.Click
        On Error Resume Next
        SetPercentages(5)
        If GeoDsetPre.Tables.Count = 0 Then
            If MessageBox.Show("The previous version dataset doesn't contain in this version. Thus, comparision is not possible. Do you want to load data from previous version .caltetro file.", "Message", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                ' The loaded value goes into column 2 of the first row of MainDset's first table,
                ' and GeoDsetPre is then deserialized from that row's PreData field with the
                ' stored file password.
                MainDset.Tables(0).Rows(0)(2) = GetPreviousVersionDataset()

                GeoDsetPre = DsetProtect.Deserialize(MainDset.Tables(0).Rows(0)("PreData"), CALTETRO_File_Password)
            Else
                Me.FrmMeMdi.Pro.Visible = False
                Exit Sub
            End If
        End If

        Dim LinkString As String = String.Empty
        Dim dgvFiltered As New DataGridView
        Dim dtOld As DataTable = New DataTable
        Dim FalseStringOnly As String = String.Empty

        ' Each tab picks its grid, the previous table, the key column and, for text keys, a quote
        ' character. A filter is set and then cleared, which leaves the BindingSource unfiltered,
        ' so every row on the tab is compared whatever filter it had before. Any other tab ends
        ' the run.
        If Me.tabIndices.SelectedTab.Text = "Activity Zone" Then
            AZBS.Filter = "DORVOMEX_ID=0"
            AZBS.Filter = ""
            dgvFiltered = Me.dgvAZ
            dtOld = GeoDsetPre.Tables("activity_zone")

            LinkString = "DORVOMEX_ID"
        ElseIf Me.tabIndices.SelectedTab.Text = "Village/Settlement" Then
            VCTB.Filter = "DORVOMEX_ID=0"
            VCTB.Filter = ""
            dgvFiltered = Me.dgvVC
            dtOld = GeoDsetPre.Tables("Settlement")

            LinkString = "DORVOMEX_ID"
            ' Settlement names are recoloured from their risk scale before the comparison colours
            ' are applied.
            Me.SetColors()

        ElseIf Me.tabIndices.SelectedTab.Text = "Living Zone" Then
            LZBS.Filter = "Local_ID=0"
            LZBS.Filter = ""
            dgvFiltered = Me.dgvLZ
            dtOld = GeoDsetPre.Tables("living_zone")

            LinkString = "Local_ID"
        ElseIf Me.tabIndices.SelectedTab.Text = "Hazard Zone" Then
            HZBS.Filter = "hzdz_id is null"
            HZBS.Filter = ""
            dgvFiltered = Me.dgvHZ
            dtOld = GeoDsetPre.Tables("hazard_zones")

            LinkString = "hzdz_id"
            FalseStringOnly = "'"
        ElseIf Me.tabIndices.SelectedTab.Text = "Infrastructure" Then
            InfBS.Filter = "Infrastructure_ID is null"
            InfBS.Filter = ""
            dgvFiltered = Me.dgvInf
            dtOld = GeoDsetPre.Tables("Infra_exposure")

            LinkString = "Infrastructure_ID"
            FalseStringOnly = "'"
        Else
            Me.FrmMeMdi.Pro.Visible = False
            Exit Sub
        End If

        ' For a scores control value v, ScoresValueLow is (v - 2v) / 100, which is -v/100. For a
        ' data control value d, DataValueLow is -d. Example: scores 10 and data 5 give limits of
        ' plus or minus 0.1 for Double columns and plus or minus 5 for other numeric columns.
        Dim ScoresValueLow As Double = (upDownScores.Value * 2)
        ScoresValueLow = upDownScores.Value - ScoresValueLow
        ScoresValueLow = ScoresValueLow / 100
        Dim DataValueLow As Double = (UpDownData.Value * 2)
        DataValueLow = UpDownData.Value - DataValueLow


        For Each row As DataGridViewRow In dgvFiltered.Rows
            ' Only the first old row with the same key is used, as in "DORVOMEX_ID=17" or
            ' "hzdz_id='A1'".
            Dim dr() As DataRow = dtOld.Select(LinkString & "=" & FalseStringOnly & row.Cells(LinkString).Value & FalseStringOnly)
            If dr.Length >= 1 Then
                Dim drOld As DataRow = dr(0)

                For Each dgvColumn As DataGridViewColumn In dgvFiltered.Columns

                    If dtOld.Columns(dgvColumn.Name) IsNot Nothing Then
                        ' Only pairs where both sides are non-null are compared, and each such
                        ' cell gets the old value as its tooltip whether or not it changed.
                        If row.Cells(dgvColumn.Name).Value IsNot DBNull.Value And drOld(dgvColumn.Name) IsNot DBNull.Value Then
                            Dim IsDifferent As Boolean = False
                            If dtOld.Columns(dgvColumn.Name).DataType.Name <> "String" Then

                                ''Calculate Difference 
                                If row.Cells(dgvColumn.Name).Value <> drOld(dgvColumn.Name) Then

                                    ' ss is current - (current + old) / 2, which equals half the
                                    ' change. Example: current 0.75 and old 0.5 give ss 0.125,
                                    ' which reaches 0.1 and is marked when the scores value is 10;
                                    ' current 30 and old 22 in an integer column give ss 4, under
                                    ' a data limit of 5, so that cell is not marked.
                                    Dim ss As Single = CType((row.Cells(dgvColumn.Name).Value - ((row.Cells(dgvColumn.Name).Value + drOld(dgvColumn.Name)) / 2)), Single)

                                    If dtOld.Columns(dgvColumn.Name).DataType.Name = "Double" Then
                                        If ss <= ScoresValueLow Or ss >= (upDownScores.Value / 100) Then
                                            IsDifferent = True
                                        End If
                                    Else
                                        If ss <= DataValueLow Or ss >= UpDownData.Value Then
                                            IsDifferent = True
                                        End If
                                    End If


                                End If

                            Else
                                ' Text columns are marked on any difference, compared exactly.
                                If row.Cells(dgvColumn.Name).Value <> drOld(dgvColumn.Name) Then IsDifferent = True
                            End If
                            ' A marked cell also keeps the old value in its Tag.
                            If IsDifferent = True Then
                                row.Cells(dgvColumn.Name).Style.BackColor = Color.LightCoral
                                row.Cells(dgvColumn.Name).Tag = drOld(dgvColumn.Name)
                            End If
                            ' For lookup columns, the tooltip shows the old value's display text,
                            ' which MsWords.GetValueByCode looks up in the column's data source.
                            If dgvColumn.CellType.Name = "DataGridViewComboBoxCell" Then
                                Dim dgvComboCol As DataGridViewComboBoxColumn = dgvColumn
                                row.Cells(dgvColumn.Name).ToolTipText = MsWords.GetValueByCode(dgvComboCol.DataSource, drOld(dgvColumn.Name), dgvComboCol.ValueMember, dgvComboCol.DisplayMember)
                            Else
                                row.Cells(dgvColumn.Name).ToolTipText = drOld(dgvColumn.Name)
                            End If
                        End If
                    End If

                Next
            Else
                ' A current row with no old row of the same key is marked as new on its key cell;
                ' old rows missing from the current grid are not shown.
                row.Cells(LinkString).Style.BackColor = Color.GreenYellow
                row.Cells(LinkString).Tag = "New entry"
                row.Cells(LinkString).ToolTipText = "New entry"
            End If
        Next
        Me.FrmMeMdi.Pro.Visible = False

    End Sub

    Private Sub dgvVC_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvVC.CellContentClick

    End Sub

    ''' <summary>
    ''' Freezes each tab's name column when it is found unfrozen, which also freezes every column to
    ''' its left, so those columns stay visible while scrolling. The first visit to Modification
    ''' Summary also colours changed summary values; the later ElseIf for that tab handles visits
    ''' after the colouring is done. Living Zone freezes the column at index 1, whichever field that
    ''' is.
    ''' </summary>
    Private Sub tabIndices_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tabIndices.SelectedIndexChanged
        If tabIndices.SelectedTab.Text = "Modification Summary" And dgvModificationColorSet = False Then
            SetColorOndgvModification()
            dgvModificationColorSet = True
            If dgvModification.Columns("Information (Field Description)").Frozen = False Then dgvModification.Columns("Information (Field Description)").Frozen = True
        ElseIf tabIndices.SelectedTab.Text = "Activity Zone" Then

            If dgvAZ.Columns("az_n_en").Frozen = False Then dgvAZ.Columns("az_n_en").Frozen = True

        ElseIf tabIndices.SelectedTab.Text = "Living Zone" Then
            If dgvLZ.Columns(1).Frozen = False Then dgvLZ.Columns(1).Frozen = True
        ElseIf tabIndices.SelectedTab.Text = "Hazard Zone" Then

        ElseIf tabIndices.SelectedTab.Text = "Infrastructure" Then

        ElseIf tabIndices.SelectedTab.Text = "Modification Summary" Then
            If dgvModification.Columns("Information (Field Description)").Frozen = False Then dgvModification.Columns("Information (Field Description)").Frozen = True

        End If
    End Sub

    Private Sub dgvAZ_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvAZ.CellContentClick

    End Sub

    Private Sub dgvAZ_CellErrorTextChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgvAZ.CellErrorTextChanged

    End Sub

    Private Sub dgvAZ_CellErrorTextNeeded(sender As Object, e As DataGridViewCellErrorTextNeededEventArgs) Handles dgvAZ.CellErrorTextNeeded

    End Sub

    Private Sub dgvAZ_DataError1(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dgvAZ.DataError

    End Sub
End Class
