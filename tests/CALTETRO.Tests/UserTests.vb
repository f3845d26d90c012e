''' <summary>
''' These tests check logging in, adding, finding, editing and deleting users, changing passwords,
''' and toolbar rights, all through the main form's menus and its shared toolbar TS, on a fresh
''' database where only the admin user exists. Each test logs in with LogIn, opens child forms with
''' ClickMenu, and drives them by clicking toolbar items, then checks the Messages shown and the
''' rows in User_Master. AddUser opens the user form, fills every field and saves, and gives the new
''' user only find, view and print rights, so later logins can check those rights. Searching sets
''' what the Find dialog does while it is open, and Answer sets the reply to prompts. TearDown
''' closes every form so the next test starts with no windows.
''' </summary>
<TestFixture> Public Class UserTests
    <SetUp> Public Sub SetUp()
        Helpers.Reset()
        FreshDatabase()
    End Sub

    <TearDown> Public Sub TearDown()
        CloseAllForms()
    End Sub

    Private Function OpenUsers(ByVal Main As FrmMain) As FrmUserManagementNew
        ClickMenu(Main, "&Users", "User Management")
        ' The user form is the active MDI child right after its menu click, so it is returned
        ' without searching.
        Return Main.ActiveMdiChild
    End Function

    Private Sub AddUser(ByVal Main As FrmMain, ByVal UserID As String, ByVal Password As String)
        Dim Frm As FrmUserManagementNew = OpenUsers(Main)
        ' AddNew clears the form for a new record. Filling the fields before this would lose them.
        Main.TS.Items("AddNew").PerformClick()
        Frm.TxtName.Text = "Field Officer"
        Frm.TxtUserID.Text = UserID
        Frm.TxtPW.Text = Password
        Frm.CmbActiveFlag.Text = "True"
        ' The right combos take the texts True and False. This user gets only find, view and print
        ' rights.
        Frm.CmbUserManagement.Text = "False"
        Frm.CmbAddNew.Text = "False"
        Frm.CmbEdit.Text = "False"
        Frm.CmbDelete.Text = "False"
        Frm.CmbFindView.Text = "True"
        Frm.CmbPrintPreview.Text = "True"
        Frm.CmbPrint.Text = "True"
        Main.TS.Items("Save").PerformClick()
    End Sub

    <Test> Public Sub LoginRefusesAWrongPasswordAndAcceptsTheAdministrator()
        ' A wrong password returns no main form and shows exactly one message.
        Assert.IsNull(LogIn("admin", "wrong1"))
        Assert.AreEqual({"Invalid User ID or Password"}, Messages)
        Dim Main As FrmMain = LogIn("admin", "admin123")
        Assert.IsNotNull(Main, String.Join("|", Messages))
        Assert.AreEqual("admin", User_ACodes)
        ' The administrator's numeric code is 1. That is the first row, as later ordering by
        ' User_NCode relies on.
        Assert.AreEqual(1, User_NCodes)
        Assert.IsTrue(Main.MdiChildren.OfType(Of FrmSideBar).Single().CmdSelectDatabase.Enabled)
    End Sub

    <Test> Public Sub AnAddedUserLogsInWithTheRightsGiven()
        AddUser(LogIn("admin", "admin123"), "field1", "pass123")
        Assert.AreEqual({"Saved Successfully"}, Messages)
        Application.OpenForms.OfType(Of FrmMain).Single().ProcLogOff()
        Dim Main As FrmMain = LogIn("field1", "pass123")
        Assert.AreEqual("field1", User_ACodes)
        ' The first Users menu item is disabled for a user without user-management rights.
        Assert.IsFalse(CType(Main.MenuStrip.Items("&Users"), ToolStripMenuItem).DropDownItems(0).Enabled)
        ClickMenu(Main, "&Weather", "WMP Entry")
        Assert.IsTrue(Main.TS.Visible)
        ' Toolbar items follow the logged-in user's rights: add is off and find is on for field1.
        Assert.IsFalse(Main.TS.Items("AddNew").Enabled)
        Assert.IsTrue(Main.TS.Items("Find").Enabled)
    End Sub

    <Test> Public Sub UserChecksRefuseAShortPasswordAndATakenID()
        Dim Main As FrmMain = LogIn("admin", "admin123")
        AddUser(Main, "field1", "abc")
        AddUser(Main, "admin", "pass123")
        ' abc is shorter than the 5-character minimum. admin is already taken. Neither save may
        ' add a row, so only the admin row remains.
        Assert.AreEqual("Please enter Password minimum 5 characters and maximum 10 characters", Messages(0))
        Assert.AreEqual("User ID 'admin' already exit", Messages(1))
        Assert.AreEqual(1, OpenDataTable("T", "Select * from User_Master").Rows.Count)
    End Sub

    <Test> Public Sub AChangedPasswordIsTheOnlyOneAccepted()
        Dim Main As FrmMain = LogIn("admin", "admin123")
        ClickMenu(Main, "&Users", "Change Password")
        Dim Frm As FrmChangePassWord = Main.MdiChildren.OfType(Of FrmChangePassWord).Single()
        Frm.TxtCurrentPW.Text = "admin123"
        Frm.TxtNewPW.Text = "secret9"
        Frm.TxtConfPW.Text = "secret9"
        Frm.CmdOK.PerformClick()
        Assert.AreEqual({"Password Change Successfully"}, Messages)
        Main.ProcLogOff()
        ' After the change, only the new password logs in. The old one returns no main form.
        Assert.IsNull(LogIn("admin", "admin123"))
        Assert.IsNotNull(LogIn("admin", "secret9"))
    End Sub

    <Test> Public Sub FindShowsTheChosenUserAndCancelLeavesTheFormAsItWas()
        Dim Main As FrmMain = LogIn("admin", "admin123")
        AddUser(Main, "field1", "pass123")
        AddUser(Main, "field2", "pass456")
        Dim Frm As FrmUserManagementNew = Main.ActiveMdiChild
        Main.TS.Items("Cancel").PerformClick()
        ' Canceling the Find dialog loads no record, so Edit and Delete must stay disabled.
        Searching = Sub(S) S.CmdCancel.PerformClick()
        Main.TS.Items("Find").PerformClick()
        Assert.IsFalse(Main.TS.Items("Edit").Enabled Or Main.TS.Items("Delete").Enabled)

        ' Listed(1) has two elements, 0 and 1, holding the counts from view-all and from the
        ' search.
        Dim Listed(1) As Integer
        Searching = Sub(S)
                        S.CmdViewAll.PerformClick()
                        Listed(0) = S.DGV.Rows.Count
                        S.CmbSearchBy.Text = "User_ACode"
                        ' The upper-case FIELD2 must still match field2, so the search finds 1 row
                        ' of the 3 users (admin, field1, field2).
                        S.TxtValue.Text = "FIELD2"
                        S.CmdSearch.PerformClick()
                        Listed(1) = S.DGV.Rows.Count
                        S.CmdOK.PerformClick()
                    End Sub
        Main.TS.Items("Find").PerformClick()
        Assert.AreEqual({3, 1}, Listed)
        Assert.AreEqual("field2", Frm.TxtUserID.Text)
        Main.TS.Items("Edit").PerformClick()
        Frm.TxtName.Text = "Second Officer"
        Main.TS.Items("Save").PerformClick()
        Dim Names As DataTable = OpenDataTable("T", "Select User_Name from User_Master order by User_NCode")
        ' Ordered by User_NCode, rows 1 and 2 are field1 and field2, so only field2's name has
        ' changed.
        Assert.AreEqual({"Field Officer", "Second Officer"}, {Names.Rows(1)(0), Names.Rows(2)(0)})
    End Sub

    <Test> Public Sub TheToolbarLeavesAChildWithoutToolbarHandlingAlone()
        Dim Main As FrmMain = LogIn("admin", "admin123")
        ' With the user form and then the change-password form open, the change-password form is
        ' active.
        OpenUsers(Main)
        ClickMenu(Main, "&Users", "Change Password")
        Main.TS.Items("AddNew").PerformClick()
        ' AddNew must not move focus to, or act through, the user form when the active child has
        ' no toolbar handling.
        Assert.IsInstanceOf(Of FrmChangePassWord)(Main.ActiveMdiChild)
    End Sub

    <Test> Public Sub ADeletedUserCanNoLongerLogIn()
        Dim Main As FrmMain = LogIn("admin", "admin123")
        AddUser(Main, "field1", "pass123")
        Dim Frm As FrmUserManagementNew = Main.MdiChildren.OfType(Of FrmUserManagementNew).First()
        ' The delete confirmation gets Yes.
        Answer = Function(Text) If(Text.StartsWith("Record Once Deleted"), DialogResult.Yes, DialogResult.OK)
        Main.TS.Items("Navigate").PerformClick()
        ' Navigate then Next moves from admin to the second user, field1.
        Main.TS.Items("Next").PerformClick()
        Assert.AreEqual("field1", Frm.TxtUserID.Text)
        Main.TS.Items("Delete").PerformClick()
        Assert.AreEqual("Deleted Successfully", Messages.Last())
        Main.ProcLogOff()
        Assert.IsNull(LogIn("field1", "pass123"))
    End Sub

    <Test> Public Sub AShownUserKeepsThePasswordMasked()
        Dim Main As FrmMain = LogIn("admin", "admin123")
        AddUser(Main, "field1", "pass123")
        Dim Frm As FrmUserManagementNew = Main.ActiveMdiChild
        Main.TS.Items("Navigate").PerformClick()
        Main.TS.Items("Next").PerformClick()
        ' The form shows the stored password but keeps it masked with an asterisk.
        Assert.AreEqual({"pass123", "*"}, {Frm.TxtPW.Text, Frm.TxtPW.PasswordChar.ToString})
    End Sub

    <Test> Public Sub AUserWithoutRemarksShowsNoneFromThePreviousOne()
        ' Every user starts with NULL remarks.
        ExecuteQuery("Update User_Master set Remarks=NULL")
        Dim Main As FrmMain = LogIn("admin", "admin123")
        AddUser(Main, "field1", "pass123")
        Dim Frm As FrmUserManagementNew = Main.ActiveMdiChild
        Main.TS.Items("Navigate").PerformClick()
        Main.TS.Items("Next").PerformClick()
        Frm.TxtRemarks.Text = "Night shift"
        Main.TS.Items("Edit").PerformClick()
        Main.TS.Items("Save").PerformClick()
        Main.TS.Items("Navigate").PerformClick()
        Main.TS.Items("Next").PerformClick()
        ' Previous returns to admin, whose Remarks is NULL. The box must be emptied, not keep the
        ' Night shift text typed on field1.
        Main.TS.Items("Previous").PerformClick()
        Assert.AreEqual("", Frm.TxtRemarks.Text)
    End Sub
End Class
