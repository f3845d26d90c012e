Public Class FrmSearchGeneral
    Private Sub CmbCancel_Click(sender As Object, e As EventArgs) Handles CmbCancel.Click
        ' Also closes a modeless form, where the button's DialogResult does not.
        Me.Close()
    End Sub
End Class
