<Assembly: Apartment(Threading.ApartmentState.STA)>

<TestFixture> Public Class StartTests
    <SetUp> Public Sub SetUp()
        Dialogs.Reset()
    End Sub

    <Test> Public Sub RegistrationRefusesAWrongActivationKey()
        Dim Frm As New FrmReg
        Frm.Show()
        Assert.IsNotEmpty(Ctl(Frm, "lblSystemID").Text)
        Assert.IsNotEmpty(Ctl(Frm, "LblRegKey").Text)
        Ctl(Frm, "txtActivationKey").Text = "12345"
        Ctl(Frm, "OK").PerformClick()
        Assert.AreEqual({"Invalid Activation Key"}, Messages)
        Assert.IsTrue(Frm.Visible)
        Frm.Close()
    End Sub
End Class
