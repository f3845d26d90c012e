Imports System.ComponentModel

''' <summary>
''' Maintains the User_Master table through a grid (DGV) and an entry group (GB). Toolbar commands
''' arrive as strings through procActiveFrmTransaction, and tlbState records the current mode
''' between calls.
''' </summary>
Public Class FrmUserManagementNew
    ''' <summary>
    ''' Current toolbar mode. procSave reads it to choose between adding a row and updating
    ''' DT.Rows(CurRow), and CheckValidation reads it to decide whether the record's own row is
    ''' excluded from the duplicate check.
    ''' </summary>
    Dim tlbState As ToolbarState
    ''' <summary>
    ''' Must hold numeric text by the time Load runs, because Load converts it with CInt into the
    ''' starting ToolbarState.
    ''' </summary>
    Dim CurTlbStatus As String
    Dim TableName As String = "User_Master"
    ''' <summary>
    ''' User_NCode of the loaded record. ClearCtl resets it to 0, and the value 1 gets special
    ''' handling in procEdit and FillRecords.
    ''' </summary>
    Dim NCode As Long
    ''' <summary>
    ''' Index into DT.Rows of the loaded record. In edit mode procSave writes back to this row, and
    ''' the navigation methods step it.
    ''' </summary>
    Dim CurRow As Long
    ''' <summary>
    ''' Creation audit values captured by FillRecords, so that an edit can write them back
    ''' unchanged.
    ''' </summary>
    Dim Create_Users, Create_Dates As String
    Dim DT As New DataTable

    ''' <summary>
    ''' Taken from MdiParent at load; procClose hides its TS toolbar.
    ''' </summary>
    Dim FrmMeMdi As FrmMain
    ''' <summary>
    ''' Reapplies this form's toolbar mode each time the form is activated.
    ''' </summary>
    Private Sub FrmUserManagementNew_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        SetToolBarStatus(Me, tlbState, TableName)
    End Sub

    Public Sub FillGrid()
        Try
            ' DT becomes the User_Master table inside MDset, so rows added here belong to that
            ' dataset, and UpdateDataSet(DT.DataSet) in procSave persists them.
            DT = MDset.Tables("User_Master")
            DGV.DataSource = DT
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Runs the checks in order and stops at the first failure, which it marks on ErrPro, shows in
    ''' a message box and focuses; it returns True only when every check passes. For example, User
    ''' ID "ab12" has length 4, fails the minimum of 5, and stops there.
    ''' </summary>
    Private Function CheckValidation() As Boolean
        ErrPro.Clear()
        CheckValidation = False

        If TxtName.Text.Trim = "" Then
            ErrPro.SetError(TxtName, "Please enter User Name")
            MsgBox(ErrPro.GetError(TxtName), MsgBoxStyle.Critical)
            TxtName.Focus()
        ElseIf TxtUserID.Text.Trim = "" Then
            ErrPro.SetError(TxtUserID, "Please enter User ID")
            MsgBox(ErrPro.GetError(TxtUserID), MsgBoxStyle.Critical)
            TxtUserID.Focus()
        ElseIf TxtUserID.Text.Trim.Length < 5 Or TxtUserID.Text.Trim.Length > TxtUserID.MaxLength Then
            ErrPro.SetError(TxtUserID, "Please enter User ID minimum 5 characters and maximum " & TxtUserID.MaxLength & " characters")
            MsgBox(ErrPro.GetError(TxtUserID), MsgBoxStyle.Critical)
            TxtUserID.Focus()
        ElseIf TxtPW.Text.Trim = "" Then
            ErrPro.SetError(TxtPW, "Please enter Password")
            MsgBox(ErrPro.GetError(TxtPW), MsgBoxStyle.Critical)
            TxtPW.Focus()
        ElseIf TxtPW.Text.Trim.Length < 5 Or TxtPW.Text.Trim.Length > TxtPW.MaxLength Then
            ErrPro.SetError(TxtPW, "Please enter Password minimum 5 characters and maximum " & TxtPW.MaxLength & " characters")
            MsgBox(ErrPro.GetError(TxtPW), MsgBoxStyle.Critical)
            TxtPW.Focus()
        ElseIf CmbActiveFlag.Text = " " Then
            ErrPro.SetError(CmbActiveFlag, "Please Select Active Flag")
            MsgBox(ErrPro.GetError(CmbActiveFlag), MsgBoxStyle.Critical)
            CmbActiveFlag.Focus()
        ElseIf CmbUserManagement.Text = " " Then
            ErrPro.SetError(CmbUserManagement, "Please Define User Role")
            MsgBox(ErrPro.GetError(CmbUserManagement), MsgBoxStyle.Critical)
            CmbUserManagement.Focus()
        Else
            ' In add mode any row with the same User_ACode is a clash. In edit mode the record's
            ' own row is excluded, so saving NCode 7 with its unchanged ID finds no clash.
            ' Apostrophes are doubled to keep the criterion string well-formed.
            Dim s As String
            If tlbState = ToolbarState.StateAdd Then
                s = "User_ACode='" & TxtUserID.Text.Trim.Replace("'", "''") & "'"
            Else
                s = "User_ACode='" & TxtUserID.Text.Trim.Replace("'", "''") & "' AND User_NCode<>" & NCode
            End If

            ' FindRecord is treated as returning a count, where 1 or more means a match.
            If FindRecord(TableName, "User_ACode", s) >= 1 Then
                ErrPro.SetError(TxtUserID, "User ID '" & TxtUserID.Text & "' already exit")
                MsgBox(ErrPro.GetError(TxtUserID), MsgBoxStyle.Critical)
                TxtUserID.Focus()
            ElseIf FindRecord(TableName, "Passwords", "Passwords='" & TxtPW.Text.Trim.Replace("'", "''") & _
            "' AND User_NCode<>" & NCode) >= 1 Then
                ErrPro.SetError(TxtPW, "Password already use by another user")
                MsgBox(ErrPro.GetError(TxtPW), MsgBoxStyle.Critical)
                TxtPW.Focus()
            Else : CheckValidation = True
            End If
        End If
    End Function

    ''' <summary>
    ''' Resets both the fields and the per-record state (NCode, CurRow, audit values). It also
    ''' re-enables every control that procEdit may have locked for record 1.
    ''' </summary>
    Private Sub ClearCtl()
        NCode = 0 : ErrPro.Clear()
        TxtUserID.Text = "" : TxtUserID.Tag = ""
        TxtName.Text = "" : TxtPW.Text = ""
        CmbActiveFlag.Text = " " : TxtRemarks.Text = ""
        CurRow = 0 : Create_Users = "" : Create_Dates = ""
        TxtName.Enabled = True : TxtUserID.Enabled = True : CmbActiveFlag.Enabled = True
        CmbUserManagement.Enabled = True : CmbAddNew.Enabled = True : CmbEdit.Enabled = True
        CmbDelete.Enabled = True : CmbFindView.Enabled = True 
        CmbPrint.Enabled = True : CmbPrintPreview.Enabled = True
        CmbUserManagement.Text = " " : CmbAddNew.Text = " " : CmbEdit.Text = " "
        CmbDelete.Text = " " : CmbFindView.Text = " " : CmbPrintPreview.Text = " " : CmbPrint.Text = " "
    End Sub

    ''' <summary>
    ''' ClearCtl runs before the mode changes, so NCode is 0 when the new record is validated and
    ''' saved.
    ''' </summary>
    Sub procAddNew()
        ClearCtl()
        GB.Enabled = True
        TxtName.Focus()
        tlbState = ToolbarState.StateAdd
        SetToolBarStatus(Me, tlbState, TableName)
    End Sub

    Sub procEdit()
        GB.Enabled = True
        tlbState = ToolbarState.Stateedit
        SetToolBarStatus(Me, tlbState, TableName)
        ' For the record with NCode 1, only the password and remarks stay editable; its name, ID,
        ' active flag, role and permission combos are locked.
        If NCode = 1 Then
            TxtName.Enabled = False
            TxtUserID.Enabled = False
            CmbActiveFlag.Enabled = False
            CmbUserManagement.Enabled = False
            CmbAddNew.Enabled = False
            CmbEdit.Enabled = False
            CmbDelete.Enabled = False
            CmbFindView.Enabled = False
            CmbPrint.Enabled = False
            CmbPrintPreview.Enabled = False
        End If
        TxtName.Focus()
    End Sub
    ''' <summary>
    ''' With no criterion given, it looks for rows created or modified by the user code held in
    ''' TxtUserID.Tag, which is the ID as loaded. A non-empty message from OpenDataTableDeleteEdit
    ''' is shown and returns True, which blocks the caller; otherwise the function falls through and
    ''' returns False.
    ''' </summary>
    Private Function ProcEditDeleteRecords(Optional ByVal SqlCriteria As String = "") As Boolean
        Dim ErrMsg As String
        Try
            If SqlCriteria = "" Then
                SqlCriteria = "Create_User='" & TxtUserID.Tag & "' OR Modify_User='" & TxtUserID.Tag & "'"
            End If
            ErrMsg = OpenDataTableDeleteEdit(TableName, SqlCriteria)
            If ErrMsg <> "" Then
                MsgBox(ErrMsg, MsgBoxStyle.Information)
                Return True
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Validates, fills either a new row or the row at CurRow, saves the whole dataset, rebinds the
    ''' grid, and on success returns the form to view mode.
    ''' </summary>
    Sub procSave()
        Dim DRow As DataRow
        Try
            If CheckValidation() Then
                If tlbState = ToolbarState.StateAdd Then
                    DRow = DT.NewRow()
                    ' The first row ever added gets 1; later rows get GetNextAutoNo for
                    ' User_NCode.
                    If DT.Rows.Count >= 1 Then
                        DRow.Item("User_NCode") = GetNextAutoNo("User_Master", "User_NCode")
                    Else : DRow.Item("User_NCode") = 1
                    End If
                    DRow.Item("Create_User") = User_ACodes
                    DRow.Item("Create_Date") = Today.Date
                    DT.Rows.Add(DRow)
                Else
                    ' Tag holds the loaded ID. Renaming a user that other rows refer to is
                    ' refused, and the form stays in edit mode.
                    If TxtUserID.Text <> TxtUserID.Tag Then
                        If ProcEditDeleteRecords() = True Then Exit Sub
                    End If
                    ' CurRow must still point at the row FillRecords loaded, since that row is
                    ' overwritten here, and the original creation values are written back to it.
                    DRow = DT.Rows(CurRow)
                    DRow.Item("User_NCode") = NCode
                    DRow.Item("Create_User") = Create_Users
                    DRow.Item("Create_Date") = Create_Dates
                    DRow.Item("Modify_User") = User_ACodes
                    DRow.Item("Modify_Date") = Today.Date
                End If

                    DRow.Item("User_ACode") = TxtUserID.Text.Trim
                    DRow.Item("User_Name") = TxtName.Text.Trim
                    DRow.Item("Passwords") = TxtPW.Text.Trim
                    DRow.Item("ActiveFlag") = CmbActiveFlag.Text
                    DRow.Item("User_Management") = CmbUserManagement.Text
                    DRow.Item("EntAddNew") = CmbAddNew.Text
                    DRow.Item("EntEdit") = CmbEdit.Text
                    DRow.Item("EntDelete") = CmbDelete.Text
                    DRow.Item("EntFind_View") = CmbFindView.Text
                    DRow.Item("EntPrintPreview") = CmbPrintPreview.Text
                    DRow.Item("EntPrint") = CmbPrint.Text
                    DRow.Item("Remarks") = TxtRemarks.Text

                ' Runs only after the row has been added or changed in DT, so the save includes
                ' it.
                UpdateDataSet(DT.DataSet)

                DGV.DataSource = DT

                If tlbState = ToolbarState.StateAdd Then
                    MsgBox("Saved Successfully", MsgBoxStyle.Information)
                ElseIf tlbState = ToolbarState.Stateedit Then
                    MsgBox("Modify Successfully", MsgBoxStyle.Information)
                End If
                ClearCtl()
                GB.Enabled = False
                tlbState = ToolbarState.StateView
                SetToolBarStatus(Me, tlbState, TableName)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            FillGrid()
        Finally

        End Try
    End Sub

    Public Sub ProcPrint()
    End Sub

    ''' <summary>
    ''' Leaves the form in find mode, with cleared fields, an empty status message and the entry
    ''' group disabled.
    ''' </summary>
    Sub procCancel()
        SetToolBarStatus(Me, ToolbarState.StateFind)
        tlbState = ToolbarState.StateFind
        SetStatusMessage("", Me)
        ClearCtl()
        GB.Enabled = False
    End Sub

    ''' <summary>
    ''' DT is released before the form closes; afterwards the parent's toolbar is hidden.
    ''' </summary>
    Sub procClose()
        DT = Nothing
        procCancel()
        Me.Close()
        FrmMeMdi.TS.Visible = False
    End Sub

    ''' <summary>
    ''' The grid row index is used directly as the DT row index. A failing load, for example from a
    ''' header double-click with index -1, is caught and shown.
    ''' </summary>
    Private Sub DGV_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV.CellDoubleClick
        Try
            ClearCtl()
            CurRow = e.RowIndex
            FillRecords(CurRow)
            tlbState = ToolbarState.StateView
            SetToolBarStatus(Me, tlbState)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Binds the combo to Restriction_Master, showing Description and keeping Restriction_NCode as
    ''' the value. It binds only when at least one row exists.
    ''' </summary>
    Private Sub FillUserRoles(ByVal Ctl As ComboBox)
        Dim DSet As DataSet
        Try
            DSet = FillCombo("Restriction_Master", "Restriction_NCode", "Description")
            If DSet.Tables(0).Rows.Count >= 1 Then
                Ctl.DataSource = DSet.Tables("Restriction_Master")
                Ctl.ValueMember = "Restriction_NCode"
                Ctl.DisplayMember = "Description"
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            DSet = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Copies one DT row into the controls and keeps the ID, code and audit values that edit, save
    ''' and delete rely on.
    ''' </summary>
    Private Sub FillRecords(ByRef RecordIndex As Long)
        Try
            Dim DRow As DataRow
            DRow = DT.Rows(RecordIndex)
            NCode = DRow.Item("User_NCode")
            TxtUserID.Text = DRow.Item("User_ACode")
            TxtUserID.Tag = DRow.Item("User_ACode")
            TxtName.Text = DRow.Item("User_Name")
            ' The password of record 1 is never shown in the form.
            If NCode <> 1 Then
                TxtPW.Text = DRow.Item("Passwords")
            Else : TxtPW.Text = ""
            End If
            CmbUserManagement.Text = DRow.Item("User_Management")
            CmbActiveFlag.Text = DRow.Item("ActiveFlag")
            ' A null Remarks becomes an empty string, because assigning DBNull to Text would fail.
            If IsDBNull(DRow.Item("Remarks")) = False Then TxtRemarks.Text = DRow.Item("Remarks") Else TxtRemarks.Text = ""

            CmbUserManagement.Text = DRow.Item("User_Management")
            CmbAddNew.Text = DRow.Item("EntAddNew")
            CmbEdit.Text = DRow.Item("EntEdit")
            CmbDelete.Text = DRow.Item("EntDelete")
            CmbFindView.Text = DRow.Item("EntFind_View")
            CmbPrintPreview.Text = DRow.Item("EntPrintPreview")
            CmbPrint.Text = DRow.Item("EntPrint")
            Create_Users = DRow.Item("Create_User")
            Create_Dates = DRow.Item("Create_Date")

            ' Highlights the loaded row in the grid. The status shows a 1-based position, for
            ' example "3 - 10" for CurRow 2 of 10 rows.
            DGV.ClearSelection()
            DGV.Rows(RecordIndex).Selected = True
            SetStatusMessage((CurRow + 1) & " - " & DT.Rows.Count, Me)
            DRow = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Checks for referencing rows first, then asks for confirmation, then deletes by User_NCode.
    ''' Find mode and the grid refresh follow only when DeleteRecord returns True.
    ''' </summary>
    Sub procDelete()
        Try
            If ProcEditDeleteRecords() = True Then Exit Sub

            If MsgBox("Record Once Deleted Will Not Be Reverted Back. Are You Sure To Delete ?" _
            , MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.No Then
                Exit Sub
            End If

            If DeleteRecord(TableName, "User_NCode=" & NCode) = True Then
                tlbState = ToolbarState.StateFind
                SetToolBarStatus(Me, tlbState, TableName)
                ClearCtl() : FillGrid()
                MsgBox("Deleted Successfully", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Maps toolbar command names to procedures; "procFind" runs procSearch. An unmatched name does
    ''' nothing, and errors from any command are shown rather than raised.
    ''' </summary>
    Public Sub procActiveFrmTransaction(ByVal CurTransaction As String)
        Try
            Select Case CurTransaction
                Case "procAddNew"
                    procAddNew()
                Case "procSave"
                    procSave()
                Case "procCancel"
                    procCancel()
                Case "procClose"
                    procClose()
                Case "procDelete"
                    procDelete()
                Case "procEdit"

                    procEdit()
                Case "procFirst"
                    procFirst()
                Case "procLast"
                    procLast()
                Case "procNext"
                    procNext()
                Case "procPrevious"
                    procPrevious()
                Case "ProcPrint"
                    ProcPrint()
                Case "procNavigate"
                    procNavigate()
                Case "procFind"
                    procSearch()
            End Select
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Enters navigate mode on the first row, or only reports "No Record Found" when DT is empty.
    ''' </summary>
    Private Sub procNavigate()
        Try
            If DT.Rows.Count = 0 Then
                SetStatusMessage("No Record Found", Me)
                Exit Sub
            End If

            CurRow = 0
            FillRecords(CurRow)
            tlbState = ToolbarState.StateNavigate
            SetToolBarStatus(Me, tlbState)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Moves to the last index, Count - 1.
    ''' </summary>
    Private Sub procLast()
        CurRow = DT.Rows.Count - 1
        FillRecords(CurRow)
    End Sub

    Private Sub procFirst()
        If DT.Rows.Count = 0 Then Exit Sub
        CurRow = 0
        FillRecords(CurRow)
    End Sub

    Private Sub procNext()
        ' Stops at the last row. With 5 rows and CurRow 3, 3 < 3 is false, so it moves to row 4;
        ' at row 4, 3 < 4 is true and it exits.
        If DT.Rows.Count - 2 < CurRow Then Exit Sub
        CurRow = CurRow + 1
        FillRecords(CurRow)
    End Sub

    Sub procPrevious()
        If CurRow = 0 Then Exit Sub
        CurRow = CurRow - 1
        FillRecords(CurRow)
    End Sub

    ''' <summary>
    ''' Shows the search dialog modally and reads its SelectedRow; Nothing means no choice was made.
    ''' IndexOf maps the chosen row back to its position in DT.
    ''' </summary>
    Sub procSearch()
        Dim frm As Form = FrmSearchGeneral
        frm.ShowDialog() : frm.Close()
        Dim Found As DataRow = CType(frm, FrmSearchGeneral).SelectedRow
        If Found Is Nothing Then Exit Sub
        CurRow = DT.Rows.IndexOf(Found) : FillRecords(CurRow)
        tlbState = ToolbarState.StateView
        SetToolBarStatus(Me, tlbState)
    End Sub

    Private Sub TxtName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TxtName.Validating
        ' Converts the name to proper case when the field is validated, for example "john smith"
        ' becomes "John Smith".
        TxtName.Text = StrConv(TxtName.Text, VbStrConv.ProperCase)
    End Sub

    ''' <summary>
    ''' Keeps lower-case letters, upper-case letters, digits and backspace; any other key is
    ''' replaced with character code 0, so it is not inserted.
    ''' </summary>
    Private Sub TxtUserID_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtUserID.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        Select Case KeyAscii
            Case 97 To 122
            Case 65 To 90
            Case 48 To 57
            Case 8
            Case Else
                KeyAscii = 0
        End Select
        eventArgs.KeyChar = Chr(KeyAscii)
    End Sub

    ''' <summary>
    ''' Applies the same key filter as the User ID field, so passwords contain only letters and
    ''' digits.
    ''' </summary>
    Private Sub TxtPW_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtPW.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error GoTo 0
        On Error Resume Next
        Select Case KeyAscii
            Case 97 To 122
            Case 65 To 90
            Case 48 To 57
            Case 8
            Case Else
                KeyAscii = 0
        End Select
        eventArgs.KeyChar = Chr(KeyAscii)
    End Sub

    ''' <summary>
    ''' Escape cancels when the parent's Cancel button is enabled; otherwise there is nothing to
    ''' cancel, so it closes the form.
    ''' </summary>
    Private Sub FrmUserManagementNew_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim MyFrmMain As FrmMain = Me.ParentForm
        If e.KeyCode = Keys.Escape Then
            If MyFrmMain.TS.Items("Cancel").Enabled = False Then
                procClose()
            Else : procCancel()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Places the form beside a sidebar-sized area and loads the grid. It starts in the mode given
    ''' by CurTlbStatus, with the entry group disabled.
    ''' </summary>
    Private Sub FrmUserManagementNew_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            FrmMeMdi = MdiParent
            Dim Sidebar As New FrmSideBar
            Me.Left = Sidebar.Width
            Me.Top = Sidebar.Top
            Me.Height = Sidebar.Height
            Me.Width = 835
            FillGrid()
            tlbState = CInt(CurTlbStatus)
            SetToolBarStatus(Me, tlbState)
            GB.Enabled = False
            SetDGVView(DGV)
            ChangeLayOutForms(Me, SystemColors.Control)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Without find/view rights, edit and delete are forced to False and locked; choosing True
    ''' unlocks them but leaves their values as they were.
    ''' </summary>
    Private Sub CmbFindView_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbFindView.SelectedIndexChanged
        If CmbFindView.Text = "False" Then
            CmbEdit.Text = "False" : CmbDelete.Text = "False"
            CmbEdit.Enabled = False : CmbDelete.Enabled = False
        ElseIf CmbFindView.Text = "True" Then
            CmbEdit.Enabled = True : CmbDelete.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Without print preview, print is forced to False and locked.
    ''' </summary>
    Private Sub CmbPrintPreview_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbPrintPreview.SelectedIndexChanged
        If CmbPrintPreview.Text = "False" Then
            CmbPrint.Text = "False" : CmbPrint.Enabled = False
        ElseIf CmbPrintPreview.Text = "True" Then
            CmbPrint.Enabled = True
        End If
    End Sub

End Class
