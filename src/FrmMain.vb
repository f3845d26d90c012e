''' <summary>
''' Builds the main window's toolbar and menus at load, opens child forms inside itself and forwards
''' toolbar clicks to the active child. Toolbar buttons carry a command name in Tag, and modMain's
''' SetToolBarStatus enables them by Name, so the two name lists must agree. Menu entries for data
''' work first check that a data set was loaded. The user's rights row from MDset decides whether
''' User Management is enabled. Backup and restore point the shared connection back to the local
''' database file before calling Backup_Restore.
''' </summary>
Public Class FrmMain

    Private Sub FrmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Each pair is a button name and the command string that is passed to the active child's
        ' procActiveFrmTransaction when that button is clicked.
        Dim Buttons As String(,) = {{"AddNew", "procAddNew"}, {"Edit", "procEdit"}, {"Save", "procSave"}, {"Delete", "procDelete"}, {"Cancel", "procCancel"}, {"Find", "procFind"}, {"Navigate", "procNavigate"}, {"First", "procFirst"}, {"Previous", "procPrevious"}, {"Next", "procNext"}, {"Last", "procLast"}, {"Print", "ProcPrint"}, {"Close", "procClose"}}
        For i As Integer = 0 To Buttons.GetUpperBound(0)
            TS.Items.Add(New ToolStripButton(Buttons(i, 0), Nothing, AddressOf TS_Click) With {.Name = Buttons(i, 0), .Tag = Buttons(i, 1)})
        Next
        ' Select(...)(0) needs the logged-in user's row in MDset, which the login form loaded.
        Dim Rights As DataRow = MDset.Tables("User_Master").Select("User_NCode=" & User_NCodes)(0)
        AddMenu("&File", "Side Bar", AddressOf ShowSideBar)
        AddMenu("&File", "Backup", AddressOf ProcBackUp)
        AddMenu("&File", "Restore", AddressOf ProcRestore)
        AddMenu("&File", "Log Off", Sub() ProcLogOff())
        AddMenu("&File", "Exit", Sub() Me.Close())
        AddMenu("&Data", "Indices", Sub() If DataLoaded(GeoDsetOrg) Then ShowChild(New frmIndices))
        AddMenu("&Data", "Data Validation", Sub() If DataLoaded(DsetValidation) Then ShowChild(New frmDataValidation))
        AddMenu("&Data", "Customized Export", Sub() If DataLoaded(GeoDsetOrg) Then ShowChild(New frmCustomized))
        AddMenu("&Data", "Village Profile", AddressOf ProcVillageProfile)
        AddMenu("&Weather", "WMP Entry", Sub() ShowChild(New FrmWMP_Entry))
        AddMenu("&Weather", "WMP Data Export", Sub() ShowChild(New FrmWMP_DataExport))
        AddMenu("&Weather", "WMS Service", Sub() ShowChild(New frmWMS_Service))
        AddMenu("&Users", "User Management", Sub() ShowChild(New FrmUserManagementNew)).Enabled = CBool(Rights("User_Management"))
        AddMenu("&Users", "Change Password", Sub() ShowChild(New FrmChangePassWord))
        ShowSideBar()
    End Sub

    ''' <summary>
    ''' The top menu is found by its Name and is made on first use, so entries appear in the order
    ''' of the calls. The returned item lets callers set Enabled.
    ''' </summary>
    Private Function AddMenu(ByVal Top As String, ByVal Text As String, ByVal Handler As Action) As ToolStripMenuItem
        Dim TopItem As ToolStripMenuItem = MenuStrip.Items(Top)
        If TopItem Is Nothing Then
            TopItem = New ToolStripMenuItem(Top) With {.Name = Top}
            MenuStrip.Items.Add(TopItem)
        End If
        Return TopItem.DropDownItems.Add(Text, Nothing, Sub() Handler())
    End Function

    Private Sub ShowChild(ByVal Frm As Form)
        Frm.MdiParent = Me
        ' The handle is made while the form is hidden, so that Load comes before Activated under Mono too.
        Frm.Handle.ToString()
        Frm.Show()
    End Sub

    Private Sub ShowSideBar()
        Dim SideBar As New FrmSideBar
        ShowChild(SideBar)
        With SideBar
            .CmdMethodology.Text = "&CALTETRO Methodology" : .CmdMethodology.Enabled = True
            .CmdValidationDoc.Text = "&Data Validation Doc" : .CmdValidationDoc.Enabled = True
            .CmdSelectDatabase.Text = "Select Database" : .CmdSelectDatabase.Enabled = True
        End With
    End Sub

    Private Sub TS_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim Child As Object = Me.ActiveMdiChild
        ' A child without toolbar handling (Change Password, Indices, ...) is left alone.
        If Child IsNot Nothing AndAlso Child.GetType.GetMethod("procActiveFrmTransaction") IsNot Nothing Then Child.procActiveFrmTransaction(CType(sender, ToolStripItem).Tag)
    End Sub

    ''' <summary>
    ''' Returns False, with a message, while the data set has no tables yet.
    ''' </summary>
    Private Function DataLoaded(ByVal DSet As DataSet) As Boolean
        If DSet.Tables.Count = 0 Then MessageBox.Show("Kindly select a database first.", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Return DSet.Tables.Count > 0
    End Function

    Private Sub ProcVillageProfile()
        If Not DataLoaded(GeoDsetOrg) Then Exit Sub
        ' Cleared first, so that an empty value after the dialog means no village was chosen.
        SelectedVLGs = ""
        Dim Frm As New FrmVlgSelection
        Frm.ShowDialog()
        If SelectedVLGs = "" Then Exit Sub
        Dim Fb As New FolderBrowserDialog
        If Fb.ShowDialog() <> DialogResult.OK Then Exit Sub
        ' SelectedVLGs is a comma-separated list of numeric IDs, and each ID gets its own report;
        ' for example, "3,7" writes two.
        For Each ID As String In SelectedVLGs.Split(",")
            MsWords.Export_Data_IntoWord(GeoDsetOrg, GeoDsetUpd, CInt(ID), Fb.SelectedPath, False, True)
        Next
        MessageBox.Show("The reports has been prepared and stored at desired location.", "Intimation", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Function SelectBackupFolder() As Boolean
        Dim Fb As New FolderBrowserDialog
        If Fb.ShowDialog() <> DialogResult.OK Then Return False
        Backup_Restore.DestPath = Fb.SelectedPath
        ' The connection is pointed back to the local database file, whatever it pointed to
        ' before.
        GenerateConStr(Application.StartupPath & "\caltetro.db", "Access")
        Return True
    End Function

    Private Sub ProcBackUp()
        If SelectBackupFolder() Then Backup_Restore.BackUp()
    End Sub

    Private Sub ProcRestore()
        If Not SelectBackupFolder() Then Exit Sub
        Dim BackupDate As String = InputBox("Date of the backup to restore", "Restore", Today.ToShortDateString())
        ' Cancelling the prompt gives an empty string, which is not a date, so nothing is
        ' restored.
        If IsDate(BackupDate) Then Backup_Restore.restore(CDate(BackupDate))
    End Sub

    Public Sub ProcLogOff()
        ' Child forms close first, so none of them outlives the main window.
        For Each Child As Form In Me.MdiChildren
            Child.Close()
        Next
        Dim Login As New FrmLogin
        Login.Show()
        Me.Close()
    End Sub
End Class
