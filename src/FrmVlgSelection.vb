' Lets the user pick settlement rows from a grid and returns their ids as a comma-joined string in
' SelectedVLGs. On load, SetSettingDGV walks the form's controls recursively and builds each
' DataGridView's columns from DB_Management rows whose Tables value matches the grid's Tag, so the
' Tag must be set before that call. Only after the columns exist is the grid bound to its table
' and given a filter popup manager. btnOK fills SelectedVLGs from the selected rows or, when none
' are selected, from every row the grid holds, then closes the form.
Imports DgvFilterPopup
Imports System.Windows.Forms
Imports System.Data
Public Class FrmVlgSelection
    Private FrmMeMdi As CALTETRO.FrmMain

    Private Sub FrmVlgSelection_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The tag is the key SetSettingDGV uses both to pick column definitions from DB_Management
        ' and to look up the matching table in GeoDsetOrg.
        Me.dgv.Tag = "settlement"

        SetSettingDGV(Me)
        ' The predefined columns take their values from this table's fields through their
        ' DataPropertyName.
        dgv.DataSource = GeoDsetOrg.Tables("Settlement")
        Dim MyFilterManager As New DgvFilterPopup.DgvFilterManager

        MyFilterManager.DataGridView = Me.dgv

        ' This column is hidden here whatever its VisibleField setting in DB_Management says.
        dgv.Columns("dorvomex_dist_id").Visible = False
    End Sub

    ''' <summary>
    ''' Builds a comma-separated list of DORVOMEX_ID values in SelectedVLGs. Selected rows win; with
    ''' no selection every row is used, up to 25.
    ''' </summary>
    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        SelectedVLGs = ""
        If dgv.SelectedRows.Count > 0 Then
            For Each row As DataGridViewRow In dgv.SelectedRows
                ' Each id is prefixed with a comma, so ids 4 and 9 give ",4,9", and the Substring
                ' below drops the leading comma to leave "4,9".
                SelectedVLGs = SelectedVLGs & "," & row.Cells("DORVOMEX_ID").Value
            Next
            SelectedVLGs = SelectedVLGs.Substring(1, SelectedVLGs.Length - 1)
        Else ' No row is selected
            ' SetSettingDGV turns AllowUserToAddRows off, so RowCount holds no blank new-row
            ' placeholder and counts only real rows.
            If dgv.RowCount > 25 Then
                MessageBox.Show("More than 25 village records are not allowed.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            Else
                ' An empty grid (e.g. filtered to no rows) has nothing to take.
                If dgv.RowCount > 0 Then
                    For Each row As DataGridViewRow In dgv.Rows
                        SelectedVLGs = SelectedVLGs & "," & row.Cells("DORVOMEX_ID").Value
                    Next
                    SelectedVLGs = SelectedVLGs.Substring(1, SelectedVLGs.Length - 1)
                Else
                    MessageBox.Show("Kindly select atleast one row from the table in order to export data into Ms word / PDF file.", "Message", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
        End If

        Me.Close()
    End Sub

    ''' <summary>
    ''' Visits every child control recursively and builds each DataGridView's columns from
    ''' DB_Management rows for its Tag, ordered by DisplayOrder, then applies fixed grid settings.
    ''' It returns True on completion, or False after showing the message of any exception.
    ''' </summary>
    Private Function SetSettingDGV(ByVal MyCtl As Control) As Boolean
        Try
            For Each c As Control In MyCtl.Controls
                ' This test only gates the grid branch. The recursion at the end of the loop runs
                ' for any control that has children.
                If TypeOf c Is DataGridView Or TypeOf c Is TabControl Or TypeOf c Is SplitContainer Or TypeOf c Is SplitterPanel Or TypeOf c Is Panel Then
                    If TypeOf c Is DataGridView Then
                        Dim grid As DataGridView = DirectCast(c, DataGridView)

                        For Each DtRows As DataRow In DBManageDset.Tables("DB_Management").Select("Tables='" & grid.Tag & "'", "Tables, DisplayOrder")
                            Application.DoEvents()
                            Dim col As Object
                            ' A null type is written back as "" into the DB_Management row itself,
                            ' so the Select Case falls through to a plain text column.
                            If DtRows("dgvColumnType") Is DBNull.Value Then DtRows("dgvColumnType") = ""
                            Select Case DtRows("dgvColumnType")
                                Case "Text"
                                    col = New DataGridViewTextBoxColumn
                                Case "ComboBox"

                                    col = New DataGridViewComboBoxColumn
                                    col.DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing
                                    col.FlatStyle = FlatStyle.Popup
                                    ' The list values come from another DBManageDset table named
                                    ' by ListItemTable. ValueMember is the value stored in the
                                    ' cell and DisplayMember is the text shown.
                                    col.DataSource = DBManageDset.Tables(DtRows("ListItemTable").ToString.Trim)
                                    col.ValueMember = DtRows("ListValueField")

                                    col.DisplayMember = DtRows("ListDisplayField")
                                Case Else
                                    col = New DataGridViewTextBoxColumn
                            End Select
                            col.HeaderText = DtRows("Display_Name")
                            col.ReadOnly = DtRows("ReadOnly")
                            col.Name = DtRows("Field_Name")
                            col.DataPropertyName = DtRows("Field_Name")
                            ' The column's type is copied only when the field exists in the bound
                            ' table. Otherwise it keeps the default.
                            If GeoDsetOrg.Tables(grid.Tag).Columns(DtRows("Field_Name")) IsNot Nothing Then
                                col.ValueType = GeoDsetOrg.Tables(grid.Tag).Columns(DtRows("Field_Name")).DataType
                            End If


                            ' A missing VisibleField counts as shown. When VisibleAllColumns is
                            ' True, the setting is ignored and each column keeps its default
                            ' visibility.
                            If DtRows("VisibleField") Is DBNull.Value Then DtRows("VisibleField") = True
                            If VisibleAllColumns = False Then
                                col.Visible = DtRows("VisibleField")
                            End If

                            If DtRows("DataType") = "System.Double" Or DtRows("DataType") = "Double" Then
                                ' "0.00##" shows two to four decimals, so 3.5 becomes 3.50 and
                                ' 1.234567 becomes 1.2346.
                                col.DefaultCellStyle.Format = "0.00##"
                            End If

                            grid.Columns.Add(col)

                            Application.DoEvents()
                        Next

                        grid.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.EnableResizing
                        grid.RowHeadersVisible = False
                        ' Programmatic-only editing, together with full-row selection below, makes
                        ' the grid a picker whose clicks select whole rows for btnOK to read.
                        grid.EditMode = DataGridViewEditMode.EditProgrammatically
                        grid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
                        grid.ScrollBars = ScrollBars.Both
                        grid.SelectionMode = DataGridViewSelectionMode.FullRowSelect
                        grid.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
                        grid.EnableHeadersVisualStyles = True
                        grid.AllowUserToOrderColumns = True
                        grid.AllowUserToResizeColumns = True
                        grid.AllowUserToAddRows = False
                        grid.AlternatingRowsDefaultCellStyle.BackColor = Color.LightGray
                        grid.CellBorderStyle = DataGridViewCellBorderStyle.Raised
                        grid.ShowCellToolTips = True

                    End If
                End If
                If c.HasChildren Then SetSettingDGV(c)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return False
    End Function
End Class
