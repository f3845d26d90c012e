<Assembly: Apartment(Threading.ApartmentState.STA)>

<TestFixture> Public Class StartTests
    <SetUp> Public Sub SetUp()
        Helpers.Reset()
    End Sub

    <Test> Public Sub RegistrationRefusesAWrongActivationKey()
        Dim Frm As New FrmReg
        Frm.Show()
        Assert.IsNotEmpty(Frm.lblSystemID.Text)
        Assert.IsNotEmpty(Frm.LblRegKey.Text)
        Frm.txtActivationKey.Text = "12345"
        Frm.OK.PerformClick()
        Assert.AreEqual({"Invalid Activation Key"}, Messages)
        Assert.IsTrue(Frm.Visible)
        Frm.Close()
    End Sub
End Class
