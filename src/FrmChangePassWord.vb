''' <summary>
''' Lets the user whose code is User_NCodes change their password in the User_Master table held in
''' MDset, then saves the whole data set to MasterData.DB. On load, FillUserIDCombo finds that
''' user's active row, keeps it in MyDR and binds the combo box to a one-row copy of it. CmdOK_Click
''' runs procSave, which checks the input through CheckValidation against the same MyDR(0), writes
''' the new password into the row, then serializes MDset and writes it to the file. The three
''' password boxes take only ASCII letters, digits and backspace from the keyboard.
''' </summary>
Public Class FrmChangePassWord
    'Source of Data
    Dim TableName As String = "User_Master"
    Dim DT As New DataTable
    ''' <summary>
    ''' Set in FillUserIDCombo and read as MyDR(0) by CheckValidation and procSave, so those raise
    ''' if loading found no row.
    ''' </summary>
    Dim MyDR() As DataRow
    Private _EncryptPWD As String = "<encryption-password>"
    ''' <summary>
    ''' Taken from MdiParent on load; procClose needs it to hide TS.
    ''' </summary>
    Dim FrmMeMdi As FrmMain

    Public Sub FillGrid()
        Dim Temp As New DataSet
        Try
        Catch ex As Exception
            Throw ex
        Finally
            Temp = Nothing
        End Try
    End Sub

    Private Sub FillUserIDCombo(ByVal Ctl As ComboBox)
        Dim Temp As New DataSet("Temp")
        Try
            ' Merge copies User_Master into Temp and Clear drops its rows, leaving an empty table
            ' with the same columns for ImportRow to fill.
            Temp.Merge(MDset.Tables("User_Master"))
            Temp.Clear()
            ' If no active row matches, Select returns an empty array and MyDR(0) on the next line
            ' raises, which the Catch shows as a message.
            MyDR = MDset.Tables("User_Master").Select("ActiveFlag=True AND User_NCode=" & _
                                                      User_NCodes)
            Temp.Tables(0).ImportRow(MyDR(0))
            If Temp.Tables("User_Master").Rows.Count < 1 Then Exit Sub
            Ctl.ValueMember = "User_NCode"
            Ctl.DisplayMember = "User_ACode"
            ' Binding to the one-row copy makes the combo list only this user.
            Ctl.DataSource = Temp.Tables("User_Master")
            TxtUserName.Text = Temp.Tables("User_Master").Rows(0).Item("User_ACode")

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            Temp = Nothing
        End Try
    End Sub

    Private Function CheckValidation() As Boolean

        ErrPro.Clear()
        With MyDR(0)
            ' Checks stop at the first failure, each showing the error, focusing the box and
            ' returning False; a current password "abcd" has length 4 and fails the minimum of 5.
            If TxtCurrentPW.Text.Trim = "" Then
                ErrPro.SetError(TxtCurrentPW, "Please enter old Password")
                MsgBox(ErrPro.GetError(TxtCurrentPW), MsgBoxStyle.Critical)
                TxtCurrentPW.Focus()
                Return False
            ElseIf TxtCurrentPW.Text.Trim.Length < 5 Or TxtCurrentPW.Text.Trim.Length > TxtCurrentPW.MaxLength Then
                ErrPro.SetError(TxtCurrentPW, "Please enter Password minimum 5 characters and maximum " & TxtCurrentPW.MaxLength & " characters")
                MsgBox(ErrPro.GetError(TxtCurrentPW), MsgBoxStyle.Critical)
                TxtCurrentPW.Focus()
                Return False
            ElseIf TxtNewPW.Text.Trim = "" Then
                ErrPro.SetError(TxtNewPW, "Please enter new Password")
                MsgBox(ErrPro.GetError(TxtNewPW), MsgBoxStyle.Critical)
                TxtNewPW.Focus()
                Return False
            ElseIf TxtNewPW.Text.Trim.Length < 5 Or TxtNewPW.Text.Trim.Length > TxtNewPW.MaxLength Then
                ErrPro.SetError(TxtNewPW, "Please enter Password minimum 5 characters and maximum " & TxtNewPW.MaxLength & " characters")
                MsgBox(ErrPro.GetError(TxtNewPW), MsgBoxStyle.Critical)
                TxtNewPW.Focus()
                Return False
            ElseIf TxtConfPW.Text.Trim = "" Then
                ErrPro.SetError(TxtConfPW, "Please enter Confirm Password")
                MsgBox(ErrPro.GetError(TxtConfPW), MsgBoxStyle.Critical)
                TxtConfPW.Focus()
                Return False
            ElseIf TxtConfPW.Text.Trim.Length < 5 Or TxtConfPW.Text.Trim.Length > 10 Then
                ErrPro.SetError(TxtConfPW, "Please enter Password minimum 5 characters and maximum 8 characters")
                MsgBox(ErrPro.GetError(TxtConfPW), MsgBoxStyle.Critical)
                TxtConfPW.Focus()
                Return False
            ElseIf TxtCurrentPW.Text <> .Item("Passwords") Then
                ErrPro.SetError(TxtCurrentPW, "Sorry Invalid Password")
                MsgBox(ErrPro.GetError(TxtCurrentPW), MsgBoxStyle.Critical)
                TxtCurrentPW.Focus()
                Return False
            ElseIf TxtConfPW.Text.Trim <> TxtNewPW.Text.Trim Then
                ErrPro.SetError(TxtConfPW, "Confirm Password not match")
                MsgBox(ErrPro.GetError(TxtConfPW), MsgBoxStyle.Critical)
                TxtConfPW.Focus()
                Return False
            ElseIf MDset.Tables(TableName).Select("Passwords='" & TxtNewPW.Text.Trim.Replace("'", "''") & "' AND User_NCode<>" & .Item("User_NCode")).Length >= 1 Then
                ErrPro.SetError(TxtNewPW, "New Password already use by another user")
                MsgBox(ErrPro.GetError(TxtNewPW), MsgBoxStyle.Critical)
                TxtNewPW.Focus()
                Return False
            End If
        End With
        Return True
    End Function

    Private Sub ClearCtl()
        ' Setting 0 can raise SelectedIndexChanged, whose handler exits early for values of 0 or
        ' less.
        CmbUserID.SelectedValue = 0
        TxtUserName.Text = ""
        TxtCurrentPW.Text = ""
        TxtNewPW.Text = ""
        TxtConfPW.Text = ""
    End Sub

    Public Sub procSave()
        Dim MSTR As String
        'Validation
        Try
            If CheckValidation() = False Then Exit Sub
            With MyDR(0)
                ' The row is changed before serializing so the written file holds the new, trimmed
                ' password.
                .Item("Passwords") = TxtNewPW.Text.Trim
            End With
            UpdateDataTable(MDset.Tables(TableName))
            ' The whole MDset, not only User_Master, is serialized and replaces MasterData.DB
            ' under ProjectPath.
            MSTR = Serialize(MDset, "<dataset-key>")
            WriteToFile(ProjectPath & "MasterData.DB", MSTR)
            MsgBox("Password Change Successfully", MsgBoxStyle.Information)
            ClearCtl()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            DT = Nothing
        Finally
            DT = Nothing
        End Try
    End Sub

    Public Sub procCancel()
        ClearCtl()
    End Sub

    Public Sub procClose()
        DT = Nothing
        procCancel()
        Me.Close()
        ' Runs after Me.Close and needs FrmMeMdi from Load; it is Nothing if the form had no MDI
        ' parent.
        FrmMeMdi.TS.Visible = False
    End Sub

    Private Sub FrmChangePassWord_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Call ChangeLayOutForms(Me, SystemColors.Control)
            FillUserIDCombo(CmbUserID)
            FrmMeMdi = Me.MdiParent
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Me.Close()
        DT = Nothing
    End Sub

    ''' <summary>
    ''' The local MyDR and TableName hide the fields of the same names, so the form's MyDR is
    ''' untouched; returns the column of the first matching row and raises if none match.
    ''' </summary>
    Private Function GetCodeByValue(ByVal TableName As String, ByVal CodeColumnName As String, _
   ByVal SqlCri As String) As Object
        Dim MyDR() As DataRow
        MyDR = MDset.Tables(TableName).Select(SqlCri)
        Return MyDR(0).Item(CodeColumnName)
    End Function


    Private Sub CmbUserID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbUserID.SelectedIndexChanged
        ' Any error, such as a lookup with no match, is skipped and the next line runs.
        On Error Resume Next
        TxtUserName.Text = ""
        If CmbUserID.SelectedValue <= 0 Then Exit Sub
        If CmbUserID.SelectedValue <> Nothing Then
            ' Shows User_Name here, whereas loading fills the box with User_ACode.
            TxtUserName.Text = GetCodeByValue("User_Master", "User_Name", _
            "User_NCode=" & CmbUserID.SelectedValue)
            CmdOK.Enabled = True
        Else
            CmdOK.Enabled = False
        End If
    End Sub

    Private Sub CmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOK.Click
        ' Nothing is saved while the combo shows the "<<SELECT>>" text.
        If CmbUserID.Text <> "<<SELECT>>" Then
            FillGrid()
            procSave()
        End If
    End Sub

    Private Sub TxtCurrentPW_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtCurrentPW.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        ' 97 to 122 and 65 to 90 are ASCII letters, 48 to 57 digits and 8 backspace; any other
        ' key, such as '@' (64), is replaced by character 0.
        Select Case KeyAscii
            Case 97 To 122, 65 To 90, 48 To 57, 8

            Case Else
                KeyAscii = 0
                eventArgs.KeyChar = Chr(KeyAscii)
        End Select
    End Sub

    Private Sub TxtNewPW_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtNewPW.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        Select Case KeyAscii
            Case 97 To 122, 65 To 90, 48 To 57, 8

            Case Else
                KeyAscii = 0
                eventArgs.KeyChar = Chr(KeyAscii)
        End Select
    End Sub

    Private Sub TxtConfPW_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConfPW.KeyDown

    End Sub

    Private Sub TxtConfPW_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtConfPW.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        Select Case KeyAscii
            ' Same filter as the other two boxes, so all three accept the same typed characters.
            Case 97 To 122, 65 To 90, 48 To 57, 8

            Case Else
                KeyAscii = 0
                eventArgs.KeyChar = Chr(KeyAscii)
        End Select
    End Sub

    Private Sub TxtCurrentPW_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCurrentPW.TextChanged

    End Sub

    Private Sub TxtNewPW_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtNewPW.TextChanged

    End Sub

    Private Sub TxtConfPW_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtConfPW.TextChanged

    End Sub
End Class
