<Assembly: Apartment(Threading.ApartmentState.STA)>

<TestFixture> Public Class StartTests
    <SetUp> Public Sub SetUp()
        ' This clears the shared test state, such as recorded messages, before each test.
        Helpers.Reset()
    End Sub

    <Test> Public Sub RegistrationRefusesAWrongActivationKey()
        Dim Frm As New FrmReg
        Frm.Show()
        Assert.IsNotEmpty(Frm.lblSystemID.Text)
        Assert.IsNotEmpty(Frm.LblRegKey.Text)
        Frm.txtActivationKey.Text = "12345"
        ' An activation key of 12345 must be refused with exactly one message, and the form must
        ' stay open.
        Frm.OK.PerformClick()
        Assert.AreEqual({"Invalid Activation Key"}, Messages)
        Assert.IsTrue(Frm.Visible)
        Frm.Close()
    End Sub

    <Test> Public Sub TheProjectFileTypeOpensWithTheProgram()
        ' Passing False makes DeleteSubKeyTree skip keys that are absent, so the test starts
        ' without the .JCMP association.
        Microsoft.Win32.Registry.ClassesRoot.DeleteSubKeyTree(".JCMP", False)
        Microsoft.Win32.Registry.ClassesRoot.DeleteSubKeyTree("JCMP", False)
        Dim Frm As New FrmReg
        Frm.Show()
        Frm.Close()
        ' Only showing and closing the registration form must recreate both the .JCMP key and the
        ' JCMP open command.
        Assert.AreEqual("JCMP", Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(".JCMP").GetValue(""))
        Assert.AreEqual(Application.ExecutablePath & " ""%l"" ", Microsoft.Win32.Registry.ClassesRoot.OpenSubKey("JCMP\shell\open\command").GetValue(""))
    End Sub
End Class
