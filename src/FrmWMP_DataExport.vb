' Manages WMP records in the local Access database caltetro.db. On load it shows how many entries
' exist per country and observation date. On OK it loads every WMP row for the chosen date and
' either saves it as an XML file with schema or uploads it to the SQL server "WMS". GenerateConStr
' picks the database that the following OpenDataSet, ExecuteQuery and UpdateDataTable calls work
' against. For that reason the upload path always switches back to Access when it finishes.
Imports System.Data.OleDb
Public Class FrmWMP_DataExport
    Dim FrmMeMdi As FrmMain
    Dim dSetMain As New DataSet

    Private Sub FrmWMP_DataExport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            GenerateConStr(Application.StartupPath & "\caltetro.db", "Access")
            ' Country is the first two characters of DORVOMEX_ID, giving one count per country and
            ' date.
            OpenDataSet("EntryStatus", "SELECT Left([DORVOMEX_ID],2) AS Country, Observation_Date AS [Observation Date], Count(*) AS [No of WMP Entry] " & _
                        "FROM WMP GROUP BY Left([DORVOMEX_ID],2), Observation_Date order by Observation_Date", dSetMain)
            ' The grid is read-only. Edits are allowed only from code, and rows can't be added, so
            ' it serves purely as a status summary.
            dgv.DataSource = dSetMain.Tables("EntryStatus")
            dgv.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.EnableResizing
            dgv.RowHeadersVisible = True
            dgv.EditMode = DataGridViewEditMode.EditProgrammatically
            dgv.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
            dgv.ScrollBars = ScrollBars.Both
            dgv.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            dgv.RowTemplate.DefaultCellStyle.WrapMode = DataGridViewTriState.True
            dgv.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
            dgv.EnableHeadersVisualStyles = True
            dgv.AllowUserToOrderColumns = True
            dgv.AllowUserToResizeColumns = True
            dgv.AllowUserToAddRows = False
            dgv.AlternatingRowsDefaultCellStyle.BackColor = Color.LightGray
            dgv.CellBorderStyle = DataGridViewCellBorderStyle.Raised
            dgv.ShowCellToolTips = True

            FrmMeMdi = Me.MdiParent

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub CmdCancel_Click(sender As Object, e As EventArgs) Handles CmdCancel.Click
        Me.Close()
        dSetMain = Nothing
    End Sub

    Private Sub CmdOK_Click(sender As Object, e As EventArgs) Handles CmdOK.Click
        Dim dSet As New DataSet
        ' The date is passed as an Access #yyyy-MM-dd# literal built from the date part only. The
        ' time of day in the picker therefore never affects which rows match.
        OpenDataSet("WMP_Source", "Select * from WMP where Observation_Date=#" & Format(dtObservationDate.Value.Date, "yyyy-MM-dd") & "#", dSet)
        If dSet.Tables("WMP_Source").Rows.Count = 0 Then
            MessageBox.Show("No any data exist on the given date.", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        Else
            MessageBox.Show(dSet.Tables("WMP_Source").Rows.Count & " record(s) found in the given date", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        Dim dRows As DataRow() = Nothing
        Dim AutoID As Long
        Dim result As Long
        If rbGenerateFile.Checked = True Then
            Dim fb As New FolderBrowserDialog
            fb.SelectedPath = Application.StartupPath
            Dim filePath As String = String.Empty
            If fb.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                ' The file name uses the first two characters of the first row's DORVOMEX_ID,
                ' followed by the converted date. For example, a first ID of "NP123" gives "NP_"
                ' plus ConvertDateToLong's value plus ".wmp".
                filePath = fb.SelectedPath & "\" & dSet.Tables("WMP_Source").Rows(0)("DORVOMEX_ID").ToString.Substring(0, 2) & "_" & ConvertDateToLong(dtObservationDate.Value.Date) & ".wmp"
                If IO.File.Exists(filePath) = True Then
                    If MessageBox.Show("The file already exists in the selected directory, containing data of the given date. Do you want to replace it?", "Question", MessageBoxButtons.YesNo, MessageBoxIcon.Question) _
                    = Windows.Forms.DialogResult.No Then Exit Sub
                End If
                ' Writing the schema along with the data keeps column types and the table name
                ' "WMP_Source" inside the file.
                dSet.WriteXml(filePath, XmlWriteMode.WriteSchema)
            End If
        Else
            Try
                If rbSynchronization.Checked = True Then
                    GenerateConStr("WMS", "SQL")
                    ' Builds the inner part of a SQL IN list and doubles any single quotes. For
                    ' example, IDs A1 and O'B become A1','O''B, which the outer quotes turn into
                    ' ('A1','O''B').
                    Dim sourceIds As Object = String.Join("','", dSet.Tables("WMP_Source").AsEnumerable().Select(Function(row) row("Global_ID").ToString.Replace("'", "''")).ToArray)
                    OpenDataSet("WMP_Dest", "Select Global_ID from WMP where Global_ID in ('" & sourceIds & "')", dSet)
                    ' If the user agrees to replace, the matching server rows are deleted first.
                    ' Every local row with a Global_ID is then uploaded again.
                    If dSet.Tables("WMP_Dest").Rows.Count >= 1 AndAlso MessageBox.Show(dSet.Tables("WMP_Dest").Rows.Count & " record(s) already exist on the server. Do you want to replce existing record(s) with the latest?", "Question?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        ExecuteQuery("Delete from WMP WHERE Global_ID in ('" & sourceIds & "')")
                        dRows = dSet.Tables("WMP_Source").Select("Global_ID is not null", "Global_ID")
                    Else
                        Dim existingIds As Object = String.Join("','", dSet.Tables("WMP_Dest").AsEnumerable().Select(Function(row) row("Global_ID").ToString.Replace("'", "''")).ToArray)
                        ' If the user declines, or no matches exist, only local rows whose
                        ' Global_ID is absent on the server are uploaded.
                        dRows = dSet.Tables("WMP_Source").Select("Global_ID not in ('" & existingIds & "')", "Global_ID")
                    End If
                End If

                ' New IDs are numbered consecutively from the server's next free number, in
                ' Global_ID order.
                AutoID = GetNextAutoNo("WMP", "ID", "")
                dSet.Tables("WMP_Source").PrimaryKey = Nothing
                For Each row As DataRow In dRows
                    row("ID") = AutoID
                    ' SetAdded only works on an Unchanged row, so AcceptChanges must run first.
                    ' Marking the row Added makes the update insert it. Rows left out of dRows
                    ' stay Unchanged and are not sent.
                    row.AcceptChanges()
                    row.SetAdded()
                    AutoID += 1
                Next
                ' The table is renamed to the server table's name before it is passed to
                ' UpdateDataTable.
                dSet.Tables("WMP_Source").TableName = "WMP"
                result = UpdateDataTable(dSet.Tables("WMP"), "")
                ' Success is reported only when rows were selected and the update affected at
                ' least one record.
                If dRows.Length >= 1 And result >= 1 Then
                    MessageBox.Show(result & " record(s) sucessfully uploaded on the server.", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("No any record uploaded on the server.", "Info", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            Finally
                ' The connection is always restored to the local Access file, even if the upload
                ' throws an error, so the rest of the program keeps reading local data.
                GenerateConStr(Application.StartupPath & "\caltetro.db", "Access")
            End Try
        End If
    End Sub

    Private Sub rbSynchronization_CheckedChanged(sender As Object, e As EventArgs) Handles rbSynchronization.CheckedChanged

    End Sub

    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles Label1.Click

    End Sub
End Class
