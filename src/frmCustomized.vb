' Builds a column picker over working copies of two shared datasets and exports the picked data
' through two grids. On load the form merges DBManageDset and GeoDsetOrg into its own datasets and
' may drop the LatY/LongX rows. It then fills three checked lists from Analysis_Man by InfoType;
' if the user agrees, it first adds a score field for every hazard and suffix and numbers those
' rows so the score list has a fixed order. Export gathers the checked field names, keeps those
' that are columns of Analysis, shows them as distinct rows in dgv1, then shows every
' Settlement_Exposure column in dgv2, passing each grid to Export_To_Xls.
Imports System.Data
Imports System.Data.OleDb
Imports System.Collections.Generic
Imports System.Linq

Public Class frmCustomized
    Private FrmMeMdi As FrmMain
    ''' <summary>
    ''' Working copy whose Analysis_Man table supplies FieldName, DisplayName, InfoType, ID and
    ''' SortOrder for the lists and grid headers.
    ''' </summary>
    Private CustDBManageDset As New DataSet("CustDBManageDset")
    ''' <summary>
    ''' Working copy holding the Analysis, AZ_PhyExp and Settlement_Exposure tables read by the
    ''' export and grouping code.
    ''' </summary>
    Private CustGeoDsetOrg As New DataSet("CustGeoDsetOrg")

    ''' <summary>
    ''' Merge brings the rows into datasets owned by this form, so the deletions, added columns and
    ''' renames below act on these copies. Any exception stops the load and shows its message,
    ''' leaving already filled lists as they are.
    ''' </summary>
    Private Sub frmCustomized_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Untyped, so it holds the boxed DialogResult that is compared by its enum name further
        ' down.
        Dim result
        Try
            '--- Set DB, Queries for Custom selections                       
            CustDBManageDset.Merge(DBManageDset)
            Application.DoEvents()

            CustGeoDsetOrg.Merge(GeoDsetOrg)
            Application.DoEvents()

            ' When lat/long are not required, the two coordinate rows are removed so they never
            ' reach lstGenerals.
            If Not IsLatLongRequired Then
                Dim drs As DataRow() = CustDBManageDset.Tables("Analysis_Man").Select("InfoType='General' and FieldName in ('LatY','LongX')")
                ' Both rows must match; with fewer than two matches nothing is removed.
                If drs.Count >= 2 Then
                    drs(0).Delete()
                    ' AcceptChanges after Delete takes the row out of the table, so it no longer
                    ' appears in filtered views. Rows read from a .caltetro file are new rows, which
                    ' Delete takes out at once, so the table's changes are accepted, not the row's.
                    CustDBManageDset.Tables("Analysis_Man").AcceptChanges()
                    ' The array still holds the second row after the first has left the table, so
                    ' it can be deleted by reference.
                    drs(1).Delete()
                    CustDBManageDset.Tables("Analysis_Man").AcceptChanges()
                End If
            End If
            '--- Show  General Data, Raw Data value and Derived Score 
            FillCheckedListBox(CustDBManageDset.Tables("Analysis_Man"), lstGenerals, "FieldName", "DisplayName", "", "InfoType='General'")

            FillCheckedListBox(CustDBManageDset.Tables("Analysis_Man"), lstRawData, "FieldName", "DisplayName", "", "InfoType='Raw'")

            result = MessageBox.Show("Would you like to include columns of those hazards not affecting to country?", "Question", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            ' DialogResult.Yes.ToString() gives "Yes", so this branch runs only when the user
            ' answers Yes.
            If result.ToString() = "Yes" Then
                For Each lRow As DataRow In CustDBManageDset.Tables("Analysis_Man").Rows
                    ' Every field listed in Analysis_Man gets a column in Analysis, so later
                    ' column lookups and the distinct-table export find it even when its values
                    ' are empty.
                    If CustGeoDsetOrg.Tables("Analysis").Columns(lRow("FieldName")) Is Nothing Then CustGeoDsetOrg.Tables("Analysis").Columns.Add(lRow("FieldName"))
                Next

                Dim HazardWeightages As DataTable = OpenDataTable("Hazard_Weightages", "SELECT * FROM Hazard_Weightages ORDER BY HazardName", Nothing)

                For Each pRow As DataRow In HazardWeightages.Rows
                    ' Fifteen suffixes; each hazard name is joined with each one to give fifteen
                    ' score field names.
                    Dim Glist As String = " - high Intensity (# of Hazard Zones), - low Intensity (# of Hazard Zones), - medium Intensity (# of Hazard Zones), - high Intensity (% of AZ Area Exposed), - low Intensity (% of AZ Area Exposed), - medium Intensity (% of AZ Area Exposed), - frequent Return Period  (% of AZ Area Exposed), - generational Return Period  (% of AZ Area Exposed), - rare Return Period  (% of AZ Area Exposed), - high Intensity (Population Exposed), - low Intensity (Population Exposed), - medium Intensity (Population Exposed), - frequent Return Period (Population Exposed), - generational Return Period (Population Exposed), - rare Return Period (Population Exposed)"

                    ' Splitting on the comma leaves each piece starting with " - ", so the joined
                    ' name reads "HazardName - high Intensity (...)".
                    Dim GAry As String() = Glist.Split(",")
                    For Each Gs As String In GAry
                        Dim FullFname As String = Trim(pRow("HazardName")) & Gs
                        Dim aFieldName As String
                        ' Names are cut to 64 characters; a 70-character name gives its first 64
                        ' characters, a 64-character name stays whole.
                        If FullFname.Length < 64 Then
                            aFieldName = FullFname
                        Else
                            aFieldName = FullFname.Substring(0, 64)
                        End If

                        ' A field is added only when neither the full nor the cut name is already
                        ' a column, so reruns add no duplicates.
                        If CustGeoDsetOrg.Tables("Analysis").Columns(FullFname) Is Nothing AndAlso CustGeoDsetOrg.Tables("Analysis").Columns(aFieldName) Is Nothing Then
                            CustGeoDsetOrg.Tables("Analysis").Columns.Add(FullFname)
                            Dim QfieldRow As DataRow = CustDBManageDset.Tables("Analysis_Man").NewRow
                            QfieldRow("FieldName") = FullFname
                            QfieldRow("DisplayName") = FullFname
                            QfieldRow("InfoType") = "Scores"
                            CustDBManageDset.Tables("Analysis_Man").Rows.Add(QfieldRow)
                        End If

                        ' A column stored under the cut name is renamed to the full name in
                        ' Analysis_Man and in Analysis; a row whose FieldName and DisplayName
                        ' equal the cut name must exist, or the indexing throws into the Catch.
                        If FullFname.Length > 64 And Not CustGeoDsetOrg.Tables("Analysis").Columns(aFieldName) Is Nothing Then
                            CustDBManageDset.Tables("Analysis_Man").Select("FieldName='" & aFieldName & "'")(0).Item("FieldName") = FullFname
                            CustDBManageDset.Tables("Analysis_Man").Select("DisplayName='" & aFieldName & "'")(0).Item("DisplayName") = FullFname
                            CustGeoDsetOrg.Tables("Analysis").Columns(aFieldName).Caption = FullFname
                            CustGeoDsetOrg.Tables("Analysis").Columns(aFieldName).ColumnName = FullFname
                        End If
                    Next
                Next

                ' Score rows with ID at or above this number are renumbered below.
                Dim nAutoNum As Short = GetNextAutoNo("Analysis_Man", "ID", "FieldName='ufl_Risk'")
                Dim rList As DataRow() = CustDBManageDset.Tables("Analysis_Man").Select("InfoType='Scores' and ID>=" & nAutoNum, "FieldName")
                Dim k As Integer = 0
                For Each zRow As DataRow In rList
                    k += 1
                    ' Format pads to three digits, so k = 7 gives "DScr007" and text sorting keeps
                    ' "DScr010" after "DScr009".
                    zRow("SortOrder") = "DScr" & Format(k, "000")
                Next
                ' ToTable copies the rows in the view's SortOrder order, so lstScores is filled
                ' from that ordered copy.
                CustDBManageDset.Tables("Analysis_Man").DefaultView.Sort = "SortOrder"
                Dim newTable As DataTable = CustDBManageDset.Tables("Analysis_Man").DefaultView.ToTable()
                FillCheckedListBox(newTable, lstScores, "FieldName", "DisplayName", "", "InfoType='Scores'")
            Else
                '--- Show  Scores
                FillCheckedListBox(CustDBManageDset.Tables("Analysis_Man"), lstScores, "FieldName", "DisplayName", "", "InfoType='Scores'")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Renames each grid column to the DisplayName of the Analysis_Man row with the same FieldName,
    ''' leaving unmatched columns alone, then applies the shared grid settings. Returns False after
    ''' showing the message when the control is not an AdvancedDataGridView or a step fails.
    ''' </summary>
    Private Function SetSettingDGV(MyCtl As Windows.Forms.Control) As Boolean
        Try
            With CType(MyCtl, ADGV.AdvancedDataGridView)
                For Each mCol As DataGridViewColumn In .Columns
                    If CustDBManageDset.Tables("Analysis_Man").Select("FieldName='" & mCol.Name & "'", "").Length > 0 Then
                        Dim dRow As DataRow = CustDBManageDset.Tables("Analysis_Man").Select("FieldName='" & mCol.Name & "'", "")(0)
                        mCol.HeaderText = dRow("DisplayName")
                    End If
                Next

                ' Cells change only through code, so the user cannot edit exported values.
                .EditMode = DataGridViewEditMode.EditProgrammatically
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.ColumnHeader
                .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
                .ScrollBars = ScrollBars.Both
                .SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
                .RowTemplate.DefaultCellStyle.WrapMode = DataGridViewTriState.True

                'Copy row/column headers.
                .ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
                .EnableHeadersVisualStyles = True
                .AllowUserToOrderColumns = True
                .AllowUserToResizeColumns = True
                .AllowUserToAddRows = False
                .AlternatingRowsDefaultCellStyle.BackColor = Color.LightGray
                .CellBorderStyle = DataGridViewCellBorderStyle.Raised
                .ShowCellToolTips = True
            End With
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Same settings as SetSettingDGV, but headers are the column names, for tables whose fields
    ''' are not listed in Analysis_Man.
    ''' </summary>
    Private Function SetSettingDGVRawHeaders(MyCtl As Windows.Forms.Control) As Boolean
        Try
            With CType(MyCtl, ADGV.AdvancedDataGridView)
                For Each mCol As DataGridViewColumn In .Columns
                    mCol.HeaderText = mCol.Name
                Next

                .EditMode = DataGridViewEditMode.EditProgrammatically
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.ColumnHeader
                .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
                .ScrollBars = ScrollBars.Both
                .SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
                .RowTemplate.DefaultCellStyle.WrapMode = DataGridViewTriState.True

                'Copy row/column headers.
                .ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
                .EnableHeadersVisualStyles = True
                .AllowUserToOrderColumns = True
                .AllowUserToResizeColumns = True
                .AllowUserToAddRows = False
                .AlternatingRowsDefaultCellStyle.BackColor = Color.LightGray
                .CellBorderStyle = DataGridViewCellBorderStyle.Raised
                .ShowCellToolTips = True
            End With
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Toggles the whole list: when every item is checked all are unchecked, otherwise all are
    ''' checked. An empty list counts as all checked and nothing changes.
    ''' </summary>
    Private Sub lstGenerals_DoubleClick(sender As Object, e As System.EventArgs) Handles lstGenerals.DoubleClick
        Dim i As Integer
        If lstGenerals.CheckedItems.Count = lstGenerals.Items.Count Then
            For i = 0 To lstGenerals.Items.Count - 1
                lstGenerals.SetItemChecked(i, False)
            Next
        Else
            For i = 0 To lstGenerals.Items.Count - 1
                lstGenerals.SetItemChecked(i, True)
            Next
        End If
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Groups AZ_PhyExp rows by DORVOMEX_ID, hzd_type, return_period and intensity and sums
    ''' SHAPE_Area per group; two rows with the same four keys and areas 1.5 and 2.5 give one group
    ''' with 4.0.
    ''' </summary>
    Private Function BuildTable() As Boolean
        Dim phyList As New List(Of DataRow)
        For Each item As DataRow In CustGeoDsetOrg.Tables("AZ_PhyExp").Rows
            phyList.Add(item)
        Next
        Application.DoEvents()

        ' Group items by hzd_type, return_period and intensity
        Dim sourceHazardZone As IEnumerable(Of DataRow) = CustGeoDsetOrg.Tables("AZ_PhyExp").AsEnumerable()

        Dim groupByHzdTypeRP As Object = From product In sourceHazardZone
            Group product By dorvomex_id = product.Field(Of Integer)("DORVOMEX_ID"), hzd_type = product.Field(Of String)("hzd_type"),
                             return_period = product.Field(Of String)("return_period"), intensity = product.Field(Of String)("intensity")
            Into g = Group
            Select DORVOMEX_ID, Hzd_Type, Return_Period, Intensity, SHAPE_Area = g.Sum(Function(product) product.Field(Of Double)("SHAPE_Area"))
    End Function
    Private Sub btnExit_Click(sender As System.Object, e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' ToTable(True, ...) keeps only the named columns and drops rows equal in all of them; for
    ''' columns "A,B" the rows (1,x), (1,x), (2,y) give two rows. Every name must be a column of the
    ''' source table.
    ''' </summary>
    Private Function MakeDistinctTable(ByVal SourceDataTable As DataTable, ByVal Columns As String) As DataTable
        Dim DistinctView As DataView = New DataView(SourceDataTable)
        Return DistinctView.ToTable(True, Columns.Split(","))
    End Function
    ''' <summary>
    ''' Builds a comma list from the value at index 1 of the row behind each checked item, in list
    ''' order Generals, Raws, Scores, then filters it against Analysis before exporting.
    ''' </summary>
    Private Sub btnExport_Click(sender As System.Object, e As System.EventArgs) Handles btnExport.Click
        '--- Check select column
        Dim SelColumns As String = String.Empty
        '--- Generals
        For Each item In lstGenerals.CheckedItems
            ' CheckedItems also holds indeterminate items; this test keeps only fully checked
            ' ones.
            If lstGenerals.GetItemCheckState(lstGenerals.Items.IndexOf(item)) = CheckState.Checked Then
                SelColumns &= "," & CType(item, DataRowView).Row.ItemArray(1)
            End If
        Next
        '--- Raws
        For Each item In lstRawData.CheckedItems
            If lstRawData.GetItemCheckState(lstRawData.Items.IndexOf(item)) = CheckState.Checked Then
                SelColumns &= "," & CType(item, DataRowView).Row.ItemArray(1)
            End If
        Next
        '--- Scores
        For Each item In lstScores.CheckedItems
            If lstScores.GetItemCheckState(lstScores.Items.IndexOf(item)) = CheckState.Checked Then
                SelColumns &= "," & CType(item, DataRowView).Row.ItemArray(1)
            End If
        Next
        ' Strips the leading comma; with nothing checked the string stays empty.
        SelColumns = SelColumns.TrimStart(",")

        ' Example: "A,X,B" with no column X becomes ",A,X,B,", then ",A,B,", then "A,B".
        Dim aryCol As String() = SelColumns.Split(",")
        For Each sCol As String In aryCol
            ' Drops names that have no column in Analysis, matching each whole name between
            ' commas.
            If CustGeoDsetOrg.Tables("Analysis").Columns(sCol) Is Nothing Then SelColumns = ("," & SelColumns & ",").Replace("," & sCol & ",", ",").Trim(",")
        Next
        ' Reached when nothing was checked or no checked name is a column of Analysis.
        If SelColumns = "" Then
            MessageBox.Show("Kindly check at least one column to export.", "Message", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        '--- Fill grid
        FillGrid_WithCheck(MakeDistinctTable(CustGeoDsetOrg.Tables("Analysis"), SelColumns), dgv1, "DORVOMEX_ID", System.ComponentModel.ListSortDirection.Ascending)
        SetSettingDGV(dgv1)
        Application.DoEvents()

        '--- Export grid 1
        Call Export_To_Xls(dgv1, False)

        '---Export settlement exposure
        Dim SelColumnsSE As String = String.Empty
        ' Every Settlement_Exposure column is exported; the list is built only so
        ' MakeDistinctTable removes duplicate rows.
        For Each item As DataColumn In CustGeoDsetOrg.Tables("Settlement_Exposure").Columns
            SelColumnsSE &= "," & item.ColumnName
        Next
        ' Drops the leading comma; the table needs at least one column for this to succeed.
        SelColumnsSE = SelColumnsSE.Substring(1, SelColumnsSE.Length - 1)

        ' This table's key is spelled "DORVOMEX ID" with a space, unlike the Analysis key.
        FillGrid_WithCheck(MakeDistinctTable(CustGeoDsetOrg.Tables("Settlement_Exposure"), SelColumnsSE), dgv2, "DORVOMEX ID", System.ComponentModel.ListSortDirection.Ascending)
        ' Raw headers are used because these column names have no DisplayName in Analysis_Man.
        SetSettingDGVRawHeaders(dgv2)
        Application.DoEvents()

        '--- Export grid 2
        Call Export_To_Xls(dgv2, False)
    End Sub
    Private Sub lstGenerals_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles lstGenerals.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Same all-or-none toggle as lstGenerals, applied to the raw data list.
    ''' </summary>
    Private Sub lstRawData_DoubleClick(sender As System.Object, e As System.EventArgs) Handles lstRawData.DoubleClick
        Dim i As Integer
        If lstRawData.CheckedItems.Count = lstRawData.Items.Count Then
            For i = 0 To lstRawData.Items.Count - 1
                lstRawData.SetItemChecked(i, False)
            Next
        Else
            For i = 0 To lstRawData.Items.Count - 1
                lstRawData.SetItemChecked(i, True)
            Next
        End If
        Application.DoEvents()
    End Sub

    Private Sub lstRawData_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lstRawData.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Same all-or-none toggle, applied to the score list.
    ''' </summary>
    Private Sub lstScores_DoubleClick(sender As System.Object, e As System.EventArgs) Handles lstScores.DoubleClick
        Dim i As Integer
        If lstScores.CheckedItems.Count = lstScores.Items.Count Then
            For i = 0 To lstScores.Items.Count - 1
                lstScores.SetItemChecked(i, False)
            Next
        Else
            For i = 0 To lstScores.Items.Count - 1
                lstScores.SetItemChecked(i, True)
            Next
        End If
        Application.DoEvents()
    End Sub

    Private Sub lstScores_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lstScores.SelectedIndexChanged

    End Sub
End Class
