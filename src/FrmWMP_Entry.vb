' Lets a user enter, edit, browse and delete daily village observations of avalanches, snow, wind,
' temperature and rain, stored in the WMP table. FillGrid loads the village master, the column
' metadata in WMP_DB_Management and the recent WMP rows into MDset. DT refers to the WMP table
' there and is shown in the grid through dgvBinding. Toolbar commands arrive as strings in
' procActiveFrmTransaction and are routed to the proc methods, which move tlbState between states
' and call SetToolBarStatus. A record must first be filled by a grid double-click, navigation or
' search, because CurRow, NCode and the two Create_ fields are set there and are read later by
' procSave, procEdit and procDelete.
Imports System.ComponentModel
Imports ADGV

Public Class FrmWMP_Entry
    ''' <summary>
    ''' Only SetState(2) and SetState(4) are written in this form.
    ''' </summary>
    Dim SetState(5) As Integer
    Dim SetMsgState(5) As String
    Dim tlbState As ToolbarState
    ''' <summary>
    ''' Load assigns this string to tlbState, so it must hold text that converts to a ToolbarState
    ''' value.
    ''' </summary>
    Dim CurTlbStatus As String
    Dim TableName As String = "WMP"
    ''' <summary>
    ''' ID of the record last filled by FillRecords. procDelete deletes the DT row with this ID, and
    ''' procEdit tests it.
    ''' </summary>
    Private NCode As Long
    ''' <summary>
    ''' Index into DT.Rows, not into the grid. It is set by navigation, grid double-click and
    ''' search, and procSave uses it in edit state.
    ''' </summary>
    Private CurRow As Long
    ''' <summary>
    ''' Entry_By and Entry_Date of the filled record. procSave writes them back on edit so that the
    ''' original creator fields are kept.
    ''' </summary>
    Dim Create_Users As String
    Dim Create_Dates As String

    ''' <summary>
    ''' After FillGrid this refers to MDset's WMP table, so rows added here are also in MDset.
    ''' procSave's DA.Fill can append older rows to it.
    ''' </summary>
    Dim DT As New DataTable
    Dim DSet As New DataSet
    ''' <summary>
    ''' Set on Load from MdiParent. procClose reads its TS toolbar.
    ''' </summary>
    Dim FrmMeMdi As FrmMain

    ''' <summary>
    ''' Reapplies this form's tlbState to the toolbar each time the form becomes active.
    ''' </summary>
    Private Sub FrmWMP_Entry_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        SetToolBarStatus(Me, tlbState, TableName)
    End Sub

    ''' <summary>
    ''' Called once from Load. Its order matters: the metadata table must be loaded before the combo
    ''' items and SetSettingDGV read it, and the columns must exist before Frozen is set and the
    ''' data is bound.
    ''' </summary>
    Sub FillGrid()
        Dim DSet As New DataSet

        Try
            GenerateConStr(Application.StartupPath & "\caltetro.db", "Access")
            OpenDataSet("WM_Vlg_Master", "Select * from WM_Vlg_Master", MDset)
            OpenDataSet("WMP_DB_Management", "Select * from WMP_DB_Management", MDset)
            ' Loads only rows whose Observation_Date is on or after two days before today, which
            ' covers today and the two previous days. The # delimiters form an Access date
            ' literal.
            OpenDataSet(TableName, "Select * from " & TableName & " Where Observation_Date>=#" & Format(DateAdd(DateInterval.Day, -2, Today.Date), "yyyy-MM-dd") & "#", MDset)

            ' Each combo gets its items from the comma-separated ComboBox_Item of that column's
            ' metadata row. For example, "Yes,No" gives two items, while "Yes, No" gives "Yes" and
            ' " No". Select(...)(0) throws if the row is missing.
            cmbAvalancheOccur.Items.AddRange(MDset.Tables("WMP_DB_Management").Select("Table_Name='WMP' AND Column_Name='Avalanche_Occurs'")(0).Item("ComboBox_Item").Split(","))
            cmbSnowfallRate.Items.AddRange(MDset.Tables("WMP_DB_Management").Select("Table_Name='WMP' AND Column_Name='Is_Snowfall_Rate_Greater'")(0).Item("ComboBox_Item").Split(","))
            cmbFreezingTopMountain.Items.AddRange(MDset.Tables("WMP_DB_Management").Select("Table_Name='WMP' AND Column_Name='Freezing_Mountain_Top'")(0).Item("ComboBox_Item").Split(","))
            cmbDidRain.Items.AddRange(MDset.Tables("WMP_DB_Management").Select("Table_Name='WMP' AND Column_Name='Did_it_Rain'")(0).Item("ComboBox_Item").Split(","))

            ' The grid columns, including ID, District_Name, DORVOMEX_ID and Observation_Date, are
            ' created here from the metadata. The Frozen lines below throw if any of them was not
            ' created.
            Call SetSettingDGV(Me.SplitContainer1)
            Call AddHandler_Into_DGV(dgv)
            dgv.Columns("ID").Frozen = True
            dgv.Columns("District_Name").Frozen = True
            dgv.Columns("DORVOMEX_ID").Frozen = True
            dgv.Columns("Observation_Date").Frozen = True

            ' DT now shares MDset's table instead of holding a copy.
            DT = MDset.Tables(TableName)
            dgvBinding.DataSource = DT
            ' The grid binds through dgvBinding so that the grid's filter and sort strings can be
            ' applied to the BindingSource without touching DT's row order.
            dgv.DataSource = dgvBinding

            ' procSave casts this combo's SelectedItem to DataRowView and FillRecords sets its
            ' SelectedValue, so it must stay bound to WM_Vlg_Master rows.
            Fill_ListOrCombo_Box(Me.cmbDORVOMEX_ID, MDset.Tables("WM_Vlg_Master"), "DORVOMEX_ID", "Village_Name", "", "")
            Call AddComboBoxIn_DataGridView(MDset, dgv, "WM_Vlg_Master", "Village_Name", "Village_Name", "DORVOMEX_ID", "dorvomex_id", "", "DORVOMEX_ID")

        Catch ex As Exception
            ' Errors go to Load, which rethrows them as well.
            Throw ex
        Finally
            DSet = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Checks the required fields in order and stops at the first empty one: it marks that field
    ''' with ErrPro, shows the message and focuses the field. The numeric controls and remarks are
    ''' not checked. The label is found by swapping the prefix, so cmbDidRain uses lblDidRain.
    ''' Find(...)(0) throws if no such label exists.
    ''' </summary>
    Private Function CheckValidation() As Boolean
        ErrPro.Clear()
        CheckValidation = False

        If (cmbDORVOMEX_ID.Text.Trim = "") Then
            ErrPro.SetError(cmbDORVOMEX_ID, "Please enter " & Me.Controls.Find(cmbDORVOMEX_ID.Name.Replace("cmb", "lbl"), True)(0).Text)
            MsgBox(ErrPro.GetError(cmbDORVOMEX_ID), MsgBoxStyle.Critical)
            cmbDORVOMEX_ID.Focus()
        ElseIf (cmbAvalancheOccur.Text.Trim = "") Then
            Dim lbl = Me.Controls.Find(cmbAvalancheOccur.Name.Replace("cmb", "lbl"), True)(0)
            ErrPro.SetError(cmbAvalancheOccur, "Please enter information in the field '" & lbl.Text & "'")
            MsgBox(ErrPro.GetError(cmbAvalancheOccur), MsgBoxStyle.Critical)
            cmbAvalancheOccur.Focus()
        ElseIf (cmbSnowfallRate.Text.Trim = "") Then
            Dim lbl = Me.Controls.Find(cmbSnowfallRate.Name.Replace("cmb", "lbl"), True)(0)
            ErrPro.SetError(cmbSnowfallRate, "Please enter information in the field '" & lbl.Text & "'")
            MsgBox(ErrPro.GetError(cmbSnowfallRate), MsgBoxStyle.Critical)
            cmbSnowfallRate.Focus()
        ElseIf (txtWindDirection.Text.Trim = "") Then
            Dim lbl = Me.Controls.Find(txtWindDirection.Name.Replace("txt", "lbl"), True)(0)
            ErrPro.SetError(txtWindDirection, "Please enter information in the field '" & lbl.Text & "'")
            MsgBox(ErrPro.GetError(txtWindDirection), MsgBoxStyle.Critical)
            txtWindDirection.Focus()
        ElseIf (cmbFreezingTopMountain.Text.Trim = "") Then
            Dim lbl = Me.Controls.Find(cmbFreezingTopMountain.Name.Replace("cmb", "lbl"), True)(0)
            ErrPro.SetError(cmbFreezingTopMountain, "Please enter information in the field '" & lbl.Text & "'")
            MsgBox(ErrPro.GetError(cmbFreezingTopMountain), MsgBoxStyle.Critical)
            cmbFreezingTopMountain.Focus()
        ElseIf (cmbDidRain.Text.Trim = "") Then
            Dim lbl = Me.Controls.Find(cmbDidRain.Name.Replace("cmb", "lbl"), True)(0)
            ErrPro.SetError(cmbDidRain, "Please enter information in the field '" & lbl.Text & "'")
            MsgBox(ErrPro.GetError(cmbDidRain), MsgBoxStyle.Critical)
            cmbDidRain.Focus()
        Else
            CheckValidation = True
        End If
    End Function

    Private Sub ClearCtl()
        ' Only direct children of pnlDataEntry are cleared. Controls inside a nested container
        ' keep their values.
        For Each MyCtl As Control In pnlDataEntry.Controls
            If TypeOf MyCtl Is TextBox Then
                MyCtl.Text = ""
            ElseIf TypeOf MyCtl Is ComboBox Then
                ' A single space still fails CheckValidation, because the text is trimmed there.
                MyCtl.Text = " "
            ElseIf TypeOf MyCtl Is NumericUpDown Then
                MyCtl.Text = 0
            End If
        Next
    End Sub

    ''' <summary>
    ''' Clears the entry fields and enables them. procSave then sees StateAdd and creates a new row
    ''' or replaces a matching one.
    ''' </summary>
    Public Sub procAddNew()
        Call ClearCtl()
        SplitContainer1.Panel1.Enabled = True
        SetState(2) = 1
        tlbState = ToolbarState.StateAdd
        SetToolBarStatus(Me, tlbState, TableName)
        Me.cmbDORVOMEX_ID.Focus()
    End Sub
    ''' <summary>
    ''' CurRow is left unchanged, so procSave writes back to the DT row that was last filled.
    ''' </summary>
    Public Sub procEdit()
        SplitContainer1.Panel1.Enabled = True

        tlbState = ToolbarState.Stateedit
        SetToolBarStatus(Me, tlbState, TableName)
        If NCode = 1 Then
            For Each tc As Control In SplitContainer1.Panel1.Controls
                If TypeOf tc Is TextBox Then
                    tc.Enabled = True
                ElseIf TypeOf tc Is ComboBox Then
                    tc.Enabled = True
                End If
            Next
        End If
        Me.cmbDORVOMEX_ID.Focus()
    End Sub

    ''' <summary>
    ''' Returns True only after showing a non-empty message from OpenDataTableDeleteEdit. Otherwise
    ''' it returns the default False.
    ''' </summary>
    Private Function ProcEditDeleteRecords(Optional ByVal SqlCriteria As String = "") As Boolean
        Try
            Dim ErrorMsg As String = OpenDataTableDeleteEdit(TableName, SqlCriteria)
            If ErrorMsg <> "" Then
                MsgBox(ErrorMsg, MsgBoxStyle.Information)
                Return True
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Validates the fields, then picks the target row: a new one, an existing one with the same
    ''' Global_ID (after the user confirms), or DT's row at CurRow in edit state. It copies the
    ''' fields into that row and hands DT to UpdateDataTable.
    ''' </summary>
    Public Sub procSave()
        Try
            Dim DRow As DataRow
            Dim replaceData As Boolean = False

            If CheckValidation() Then
                If tlbState = ToolbarState.StateAdd Then
                    ' Global_ID is the dorvomex id from column 2 of the selected village row, "_",
                    ' then ConvertDateToLong of the observation date. DT holds only the rows of the
                    ' last two days, so a stored row with that Global_ID is read into it first.
                    Dim DA As New OleDb.OleDbDataAdapter(New OleDb.OleDbCommand("Select * from " & TableName & " where Global_ID=?", DBConn))
                    ' OleDb parameters are positional, so the name given is ignored and the value
                    ' fills the "?". For example, village id V07 gives "V07_" followed by the
                    ' converted date.
                    DA.SelectCommand.Parameters.AddWithValue("Global_ID", DirectCast(cmbDORVOMEX_ID.SelectedItem, DataRowView).Row.ItemArray(2) & "_" & ConvertDateToLong(dtObservationDate.Value.Date))
                    DA.Fill(DT)
                    ' Any matching row, whether it was loaded earlier or just fetched, counts as a
                    ' duplicate.
                    If DT.Select("Global_ID='" & DirectCast(cmbDORVOMEX_ID.SelectedItem, DataRowView).Row.ItemArray(2) & "_" & ConvertDateToLong(dtObservationDate.Value.Date) & "'").Length >= 1 Then
                        If MessageBox.Show("Entry already exist of the given village in the database'" & cmbDORVOMEX_ID.Text & "'. Do you want to replace it?", "Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                            replaceData = True
                        Else
                            ' Answering No leaves the form in add state with the entered values
                            ' kept.
                            Exit Sub
                        End If
                    End If
                End If


                ' A new row gets its ID from GetNextAutoNo and its Entry fields once. The Modify
                ' fields stay empty until a later edit.
                If tlbState = ToolbarState.StateAdd And replaceData = False Then
                    DRow = DT.NewRow

                    DRow("id") = GetNextAutoNo(TableName, "ID", "")

                    DRow("Entry_By") = User_ACodes
                    DRow("Entry_Date") = Date.Now
                    DT.Rows.Add(DRow)
                Else
                    If replaceData = True Then
                        ' Takes the first row with the same Global_ID and overwrites it in place.
                        DRow = DT.Select("Global_ID='" & DirectCast(cmbDORVOMEX_ID.SelectedItem, DataRowView).Row.ItemArray(2) & "_" & ConvertDateToLong(dtObservationDate.Value.Date) & "'")(0)
                    Else
                        DRow = DT.Rows.Item(CurRow)
                    End If
                    ' Both values are Nothing until a record has been filled. They belong to the
                    ' filled record, so a replaced row keeps its own.
                    If Not replaceData AndAlso Not Create_Users Is Nothing Then DRow("Entry_By") = Create_Users
                    If Not replaceData AndAlso Not Create_Dates Is Nothing Then DRow("Entry_Date") = Create_Dates
                    DRow("Modify_By") = User_ACodes
                    DRow("Modify_Date") = Date.Now
                End If

                ' This relies on the column order of WM_Vlg_Master: column 5 is stored as
                ' district_name and column 2 as dorvomex_id.
                DRow("district_name") = DirectCast(cmbDORVOMEX_ID.SelectedItem, DataRowView).Row.ItemArray(5)
                DRow("dorvomex_id") = DirectCast(cmbDORVOMEX_ID.SelectedItem, DataRowView).Row.ItemArray(2)
                ' Only the date part is stored, which keeps Global_ID the same for any time on
                ' that day.
                DRow("Observation_Date") = dtObservationDate.Value.Date
                DRow("avalanche_occurs") = cmbAvalancheOccur.Text
                DRow("snow_depth") = numSnowDepth.Value
                DRow("snowfall_amount") = numSnowFallAmount.Value
                DRow("is_snowfall_rate_greater") = cmbSnowfallRate.Text
                DRow("wind_speed") = numWindSpeed.Value
                DRow("wind_direction") = txtWindDirection.Text
                DRow("max_temperature") = numMaxTemp.Value
                DRow("min_temperature") = numMinTemp.Value
                DRow("freezing_mountain_top") = cmbFreezingTopMountain.Text
                DRow("did_it_rain") = cmbDidRain.Text
                DRow("rainfall_amount") = numRainfallAmount.Value
                DRow("Remarks_CountryTeam") = TxtRemark_Team.Text
                DRow("Remarks_Consultant") = txtRemarksConsultant.Text
                ' Rebuilt on every save, so changing the village or the date in edit state changes
                ' the key. The duplicate check runs only in add state.
                DRow("Global_ID") = DRow("dorvomex_id") & "_" & ConvertDateToLong(dtObservationDate.Value.Date)

                ' DT is handed over with the added or modified row still pending.
                UpdateDataTable(DT, "")

                If tlbState = ToolbarState.StateAdd Then
                    MsgBox("Saved Successfully", MsgBoxStyle.Information)
                ElseIf tlbState = ToolbarState.Stateedit Then
                    MsgBox("Modify Successfully", MsgBoxStyle.Information)
                End If

                ' After a save the panel is cleared and locked, and the toolbar returns to view
                ' state.
                ClearCtl()
                SplitContainer1.Panel1.Enabled = False
                tlbState = ToolbarState.StateView
                SetToolBarStatus(Me, tlbState, TableName)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
        End Try

    End Sub
    Sub ProcPrint()
    End Sub

    ''' <summary>
    ''' Resets the toolbar to find state, clears the status text and the entry panel, and locks the
    ''' panel. Pending changes in DT are not undone here.
    ''' </summary>
    Public Sub procCancel()
        SetToolBarStatus(Me, ToolbarState.StateFind, "")
        SetState(4) = 0
        tlbState = ToolbarState.StateFind
        SetStatusMessage("", Me)
        ClearCtl()
        SplitContainer1.Panel1.Enabled = False
    End Sub

    ''' <summary>
    ''' Drops the form's table references, resets the state, closes the form and hides the MDI
    ''' parent's toolbar.
    ''' </summary>
    Public Sub procClose()
        DT = Nothing
        DSet = Nothing
        procCancel()
        Me.Close()
        FrmMeMdi.TS.Visible = False
    End Sub


    ''' <summary>
    ''' Loads the double-clicked record into the entry panel in view state.
    ''' </summary>
    Private Sub DGV_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv.CellDoubleClick
        Try
            Call ClearCtl()
            ' The grid may be sorted or filtered, so its row is mapped to the DT row index that
            ' FillRecords and procSave use. A header double-click gives -1, which is reported as
            ' an error.
            CurRow = DT.Rows.IndexOf(DirectCast(dgv.Rows(e.RowIndex).DataBoundItem, DataRowView).Row)
            Call FillRecords(CurRow)

            tlbState = ToolbarState.StateView
            SetToolBarStatus(Me, tlbState, "")
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Binds the given combo to Restriction_Master from FillCombo, with Restriction_NCode as the
    ''' value and Description as the text. An empty result leaves the combo unchanged, and errors
    ''' are shown, not thrown.
    ''' </summary>
    Private Sub FillUserRoles(ByVal Ctl As ComboBox)

        Dim DSet As DataSet
        Try
            DSet = FillCombo("Restriction_Master", "Restriction_NCode", "Description", "")
            If DSet.Tables(0).Rows.Count >= 1 Then
                With Ctl
                    .DataSource = DSet.Tables("Restriction_Master")
                    .ValueMember = "Restriction_NCode"
                    .DisplayMember = "Description"
                End With
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            DSet = Nothing
        End Try


    End Sub
    ''' <summary>
    ''' Four of the numeric controls allow 0 to 1000, and the temperatures -50 to 50, each with two
    ''' decimals. A stored value outside those ranges, or a null in any field except the two
    ''' remarks, raises an exception. The fields after it are then left unfilled.
    ''' </summary>
    Private Sub FillRecords(ByRef RecordIndex As Long)
        Try
            Dim DRow As DataRow
            DRow = DT.Rows.Item(RecordIndex)
            ' NCode is set first, so procDelete targets this record even if a later assignment
            ' throws.
            NCode = DRow("ID")

            cmbDORVOMEX_ID.SelectedValue = DRow("dorvomex_id")
            dtObservationDate.Value = DRow("Observation_Date")
            cmbAvalancheOccur.Text = DRow("avalanche_occurs")
            numSnowDepth.Value = DRow("snow_depth")
            numSnowFallAmount.Value = DRow("snowfall_amount")
            cmbSnowfallRate.Text = DRow("is_snowfall_rate_greater")
            numWindSpeed.Value = DRow("wind_speed")
            txtWindDirection.Text = DRow("wind_direction")
            numMaxTemp.Value = DRow("max_temperature")
            numMinTemp.Value = DRow("min_temperature")
            cmbFreezingTopMountain.Text = DRow("freezing_mountain_top")
            cmbDidRain.Text = DRow("did_it_rain")
            numRainfallAmount.Value = DRow("rainfall_amount")
            TxtRemark_Team.Text = IIf(DRow("Remarks_CountryTeam") Is DBNull.Value, "", DRow("Remarks_CountryTeam"))
            txtRemarksConsultant.Text = IIf(DRow("Remarks_Consultant") Is DBNull.Value, "", DRow("Remarks_Consultant"))

            ' These are kept for procSave, which writes them back on edit.
            Create_Users = DRow("Entry_By")
            Create_Dates = DRow("Entry_Date")


            Call dgv.ClearSelection()
            ' The grid row is found by ID, as the grid may be sorted or filtered; a row filtered
            ' out is not selected.
            Dim GridRow As Integer = dgvBinding.Find("ID", DRow("ID"))
            If GridRow >= 0 Then dgv.Rows(GridRow).Selected = True
            ' Shows the position within DT, not within the visible grid rows. For example, CurRow
            ' 2 in 10 rows shows "3 - 10".
            Call SetStatusMessage(CurRow + 1 & " - " & DT.Rows.Count, Me)
            DRow = Nothing

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Asks for confirmation, then deletes the DT row whose ID equals NCode and saves. Nothing is
    ''' deleted if no row matches, for example when no record has been filled and NCode is still 0.
    ''' </summary>
    Public Sub procDelete()
        Try
            If MsgBox("Record Once Deleted Will Not Be Reverted Back. Are You Sure To Delete ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No Then Exit Sub

            Dim DRow() As DataRow
            DRow = DT.Select("ID=" & NCode)
            If DRow.Length >= 1 Then
                ' Delete only marks the row, so UpdateDataTable can remove it from the database.
                DRow(0).Delete()
                UpdateDataTable(DT, "")
                tlbState = ToolbarState.StateFind
                SetToolBarStatus(Me, tlbState, TableName)
                ClearCtl()
                MsgBox("Deleted Successfully", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Routes toolbar commands by exact, case-sensitive name. "procFind" runs procSearch, and an
    ''' unknown name does nothing.
    ''' </summary>
    Public Sub procActiveFrmTransaction(ByVal CurTransaction As String)
        Try

            Select Case CurTransaction

                Case "procAddNew"
                    Call procAddNew()
                Case "procSave"
                    Call procSave()
                Case "procCancel"
                    Call procCancel()
                Case "procClose"
                    Call procClose()
                Case "procDelete"
                    Call procDelete()
                Case "procEdit"
                    Call procEdit()
                Case "procFirst"
                    Call procFirst()
                Case "procLast"
                    Call procLast()
                Case "procNext"
                    Call procNext()
                Case "procPrevious"
                    Call procPrevious()
                Case "ProcPrint"
                    Call ProcPrint()
                Case "procNavigate"
                    Call procNavigate()
                Case "procFind"
                    Call procSearch()


            End Select
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try


    End Sub
    ''' <summary>
    ''' Starts browsing at DT's first row and switches the toolbar to navigate state. With no rows
    ''' it only sets the status message.
    ''' </summary>
    Private Sub procNavigate()
        Try
            If DT.Rows.Count = 0 Then
                SetStatusMessage("No Record Found", Me)
                Exit Sub
            End If

            CurRow = 0
            Call FillRecords(CurRow)
            tlbState = ToolbarState.StateNavigate
            SetToolBarStatus(Me, tlbState, "")

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Moves to the last row of DT.
    ''' </summary>
    Private Sub procLast()
        CurRow = DT.Rows.Count - 1
        Call FillRecords(CurRow)
    End Sub

    ''' <summary>
    ''' Moves to DT's first row, or does nothing when DT is empty.
    ''' </summary>
    Private Sub procFirst()
        If DT.Rows.Count = 0 Then Exit Sub
        CurRow = 0
        Call FillRecords(CurRow)
    End Sub

    Private Sub procNext()
        ' Advances only while a further row exists. With 5 rows, CurRow 3 gives 3 >= 3 and moves
        ' to 4; at 4, 3 >= 4 fails and it stays put.
        If (DT.Rows.Count - 2) >= CurRow Then
            CurRow = CurRow + 1
            Call FillRecords(CurRow)
        End If
    End Sub

    Public Sub procPrevious()

        ' Stops at the first row, so CurRow never goes below 0.
        If CurRow = 0 Then Exit Sub
        CurRow = CurRow - 1
        Call FillRecords(CurRow)

    End Sub
    ''' <summary>
    ''' Opens the shared search dialog and, if a row was picked, fills it in view state. SelectedRow
    ''' must be a row of DT. Any other row gives index -1, and FillRecords then reports the error.
    ''' </summary>
    Public Sub procSearch()
        With FrmSearchGeneral
            .ShowDialog()
            .Close()
            If .SelectedRow Is Nothing Then Exit Sub
            CurRow = DT.Rows.IndexOf(.SelectedRow)
        End With
        Call FillRecords(CurRow)
        tlbState = ToolbarState.StateView
        SetToolBarStatus(Me, tlbState, "")
    End Sub
    Private Sub TxtName_Validating(sender As Object, e As CancelEventArgs)
        ' Capitalises each word of the wind direction, so "north west" becomes "North West".
        txtWindDirection.Text = StrConv(txtWindDirection.Text, VbStrConv.ProperCase)
    End Sub
 
    ''' <summary>
    ''' Lets through only ASCII letters, digits and backspace (8). Any other key, such as "-" (45),
    ''' is turned into Chr(0) and marked Handled, so it is not typed.
    ''' </summary>
    Private Sub TxtUserID_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        On Error Resume Next
        Select Case KeyAscii
            Case 97 To 122, 65 To 90, 48 To 57
            Case 8
            Case Else
                KeyAscii = 0
        End Select
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Applies the same letters, digits and backspace filter as TxtUserID_KeyPress.
    ''' </summary>
    Private Sub TxtPW_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        On Error Resume Next
        Select Case KeyAscii
            Case 97 To 122, 65 To 90, 48 To 57
            Case 8
            Case Else
                KeyAscii = 0
        End Select
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub FrmWMP_Entry_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Dim MdiForm As FrmMain = Me.ParentForm
        ' Escape closes the form when the parent's Cancel button is disabled, and otherwise
        ' cancels the current entry.
        If e.KeyCode = Keys.Escape Then
            If Not MdiForm.TS.Items.Item("Cancel").Enabled Then
                procClose()
            Else
                procCancel()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Captures the MDI parent before FillGrid, then applies the starting toolbar state and locks
    ''' the entry panel until Add or Edit.
    ''' </summary>
    Private Sub FrmWMP_Entry_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            FrmMeMdi = CType(Me.MdiParent, FrmMain)
            Call FillGrid()
            tlbState = CurTlbStatus
            SetToolBarStatus(Me, tlbState, "")
            SplitContainer1.Panel1.Enabled = False
            ChangeLayOutForms(Me, SystemColors.Control)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Walks the control tree, entering only grids, tab controls, split containers, splitter panels
    ''' and panels. For each AdvancedDataGridView whose Tag is not "Modification", it adds one
    ''' column per metadata row whose Table_Name equals the Tag, in DisplayOrder, and then sets the
    ''' grid's behaviour.
    ''' </summary>
    Private Function SetSettingDGV(ByVal MyCtl As Control) As Boolean
        ' Display DataGridView Column And ReadOnly Property Accordinly
        Try
            ' First SET All DataGridView and rowHeaderStyle
            For Each ctl As Control In MyCtl.Controls
                If TypeOf ctl Is AdvancedDataGridView Or TypeOf ctl Is TabControl Or TypeOf ctl Is SplitContainer Or TypeOf ctl Is SplitterPanel Or TypeOf ctl Is Panel Then
                    If TypeOf ctl Is AdvancedDataGridView Then

                        With DirectCast(ctl, AdvancedDataGridView)
                            If .Tag <> "Modification" Then
                                ' The grid's Tag must match a Table_Name in the metadata, for
                                ' example "WMP", or no columns are added.
                                For Each dr As DataRow In MDset.Tables("WMP_DB_Management").Select("Table_Name='" & .Tag & "'", "Table_Name, DisplayOrder")
                                    Application.DoEvents()
                                    Dim DgvCol = New Object
                                    ' This writes "" into the metadata row itself, so that row in
                                    ' MDset becomes modified.
                                    If dr.Item("dgvColumnType") Is DBNull.Value Then dr.Item("dgvColumnType") = ""
                                    Select Case dr.Item("dgvColumnType")
                                        Case "Text"
                                            DgvCol = New DataGridViewTextBoxColumn
                                        Case "ComboBox"
                                            DgvCol = New DataGridViewComboBoxColumn
                                            DgvCol.DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing
                                            DgvCol.FlatStyle = FlatStyle.Popup
                                            DgvCol.Items.Clear()
                                            ' The items always come from the WMP metadata row for
                                            ' this column name, whatever the grid's Tag is.
                                            If Not dr.Item("ComboBox_Item") Is DBNull.Value Then DgvCol.Items.AddRange(MDset.Tables("WMP_DB_Management").Select("Table_Name='WMP' AND Column_Name='" & dr.Item("Column_Name") & "'")(0).Item("ComboBox_Item").Split(","))
                                        Case Else
                                            DgvCol = New DataGridViewTextBoxColumn
                                    End Select
                                    DgvCol.HeaderText = dr.Item("Column_Caption")
                                    ' ReadOnly and VisibleField must be non-null, because they are
                                    ' assigned directly to Boolean properties.
                                    DgvCol.ReadOnly = dr.Item("ReadOnly")
                                    DgvCol.Name = dr.Item("Column_Name")
                                    DgvCol.DataPropertyName = dr.Item("Column_Name")

                                    If Not dr.Item("dgv_Column_Width") Is DBNull.Value Then DgvCol.Width = dr.Item("dgv_Column_Width")
                                    DgvCol.Visible = dr.Item("VisibleField")
                                    If dr.Item("Data_Type") = "System.Double" Or dr.Item("Data_Type") = "Double" Then
                                        ' Two decimals are always shown, and up to four if
                                        ' present. For example, 3.5 shows as "3.50" and 2.125 as
                                        ' "2.125".
                                        DgvCol.DefaultCellStyle.Format = "0.00##"
                                    End If

                                    ' Columns that already exist by name are skipped, so a
                                    ' repeated call does not duplicate them.
                                    If .Columns.Item(DgvCol.name) Is Nothing Then
                                        .Columns.Add(DgvCol)
                                    End If
                                    Application.DoEvents()
                                Next
                            End If
                            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.EnableResizing
                            .RowHeadersVisible = True
                            ' Cells cannot be edited in the grid. Changes go through the entry
                            ' panel and procSave.
                            .EditMode = DataGridViewEditMode.EditProgrammatically
                            .ScrollBars = ScrollBars.Both
                            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                            .ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
                            .EnableHeadersVisualStyles = True
                            .AllowUserToOrderColumns = True
                            .AllowUserToResizeColumns = True
                            ' Hides the empty new-row line, so every grid row is bound to a DT
                            ' row.
                            .AllowUserToAddRows = False
                            .AlternatingRowsDefaultCellStyle.BackColor = Color.LightGray
                            .CellBorderStyle = DataGridViewCellBorderStyle.Raised
                            .ShowCellToolTips = True

                        End With
                    End If
                    If ctl.HasChildren Then
                        Call SetSettingDGV(ctl)
                    End If
                End If
            Next
            Return True
        Catch ex As Exception
            ' On failure the message is shown and False is returned. FillGrid ignores the result.
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return False
    End Function

    Private Sub CmbFindView_SelectedIndexChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub CmbPrintPreview_SelectedIndexChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub dgv_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv.CellContentClick

    End Sub

    Dim dgvBinding As New BindingSource
    ''' <summary>
    ''' Connects the grid's filter and sort events to dgvBinding. It always returns True.
    ''' </summary>
    Private Function AddHandler_Into_DGV(ByVal DGV As AdvancedDataGridView) As Boolean
        AddHandler DGV.FilterStringChanged, AddressOf dgv_FilterStringChanged
        AddHandler DGV.SortStringChanged, AddressOf dgv_SortStringChanged
        Return True
    End Function

    Private Sub dgv_FilterStringChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim dataGridView As AdvancedDataGridView = DirectCast(sender, AdvancedDataGridView)
        ' Filtering applies to the BindingSource only, so DT indexes and CurRow stay valid.
        dgvBinding.Filter = dataGridView.FilterString
    End Sub

    Private Sub dgv_SortStringChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim dataGridView As AdvancedDataGridView = DirectCast(sender, AdvancedDataGridView)
        dgvBinding.Sort = dataGridView.SortString
    End Sub

    Private Sub FrmWMP_Entry_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Centres the entry panel horizontally. For example, a form 1000 wide with a panel 600
        ' wide gives Left = 200.
        pnlDataEntry.Left = (Me.Size.Width - pnlDataEntry.Width) / 2
    End Sub
End Class
