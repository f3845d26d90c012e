Public Class FrmMain

    Private Sub FrmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Buttons As String(,) = {{"AddNew", "procAddNew"}, {"Edit", "procEdit"}, {"Save", "procSave"}, {"Delete", "procDelete"}, {"Cancel", "procCancel"}, {"Find", "procFind"}, {"Navigate", "procNavigate"}, {"First", "procFirst"}, {"Previous", "procPrevious"}, {"Next", "procNext"}, {"Last", "procLast"}, {"Print", "ProcPrint"}, {"Close", "procClose"}}
        For i As Integer = 0 To Buttons.GetUpperBound(0)
            TS.Items.Add(New ToolStripButton(Buttons(i, 0), Nothing, AddressOf TS_Click) With {.Name = Buttons(i, 0), .Tag = Buttons(i, 1)})
        Next
        Dim Rights As DataRow = MDset.Tables("User_Master").Select("User_NCode=" & User_NCodes)(0)
        AddMenu("&File", "Side Bar", AddressOf ShowSideBar)
        AddMenu("&File", "Log Off", Sub() ProcLogOff())
        AddMenu("&File", "Exit", Sub() Me.Close())
        AddMenu("&Users", "User Management", Sub() ShowChild(New FrmUserManagementNew)).Enabled = CBool(Rights("User_Management"))
        AddMenu("&Users", "Change Password", Sub() ShowChild(New FrmChangePassWord))
        ShowSideBar()
    End Sub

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
        Frm.Show()
    End Sub

    Private Sub ShowSideBar()
        Dim SideBar As New FrmSideBar
        ShowChild(SideBar)
        SideBar.CmdNotepad.Enabled = True
        SideBar.CmdCalculator.Enabled = True
        SideBar.CmdClient_Details.Enabled = True
    End Sub

    Private Sub TS_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim Child As Object = Me.ActiveMdiChild
        If Child IsNot Nothing Then Child.procActiveFrmTransaction(CType(sender, ToolStripItem).Tag)
    End Sub

    Public Sub ProcLogOff()
        For Each Child As Form In Me.MdiChildren
            Child.Close()
        Next
        Dim Login As New FrmLogin
        Login.Show()
        Me.Close()
    End Sub
End Class
