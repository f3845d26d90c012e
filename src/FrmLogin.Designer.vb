<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmLogin
    Inherits System.Windows.Forms.Form

    Friend WithEvents LblUserID As System.Windows.Forms.Label
    Friend WithEvents LblPassword As System.Windows.Forms.Label
    Friend WithEvents TxtUserID As System.Windows.Forms.TextBox
    Friend WithEvents TxtPassword As System.Windows.Forms.TextBox
    Friend WithEvents CmdOK As System.Windows.Forms.Button
    Friend WithEvents CmdCancel As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LblUserID = New System.Windows.Forms.Label
        Me.LblPassword = New System.Windows.Forms.Label
        Me.TxtUserID = New System.Windows.Forms.TextBox
        Me.TxtPassword = New System.Windows.Forms.TextBox
        Me.CmdOK = New System.Windows.Forms.Button
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.LblUserID.Location = New System.Drawing.Point(12, 15)
        Me.LblUserID.Size = New System.Drawing.Size(80, 20)
        Me.LblUserID.Text = "User ID"
        Me.LblPassword.Location = New System.Drawing.Point(12, 45)
        Me.LblPassword.Size = New System.Drawing.Size(80, 20)
        Me.LblPassword.Text = "Password"
        Me.TxtUserID.Location = New System.Drawing.Point(100, 12)
        Me.TxtUserID.Name = "TxtUserID"
        Me.TxtUserID.Size = New System.Drawing.Size(170, 20)
        Me.TxtPassword.Location = New System.Drawing.Point(100, 42)
        Me.TxtPassword.Name = "TxtPassword"
        Me.TxtPassword.PasswordChar = "*"c
        Me.TxtPassword.Size = New System.Drawing.Size(170, 20)
        Me.CmdOK.Location = New System.Drawing.Point(100, 75)
        Me.CmdOK.Name = "CmdOK"
        Me.CmdOK.Size = New System.Drawing.Size(80, 25)
        Me.CmdOK.Text = "&OK"
        Me.CmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CmdCancel.Location = New System.Drawing.Point(190, 75)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(80, 25)
        Me.CmdCancel.Text = "&Cancel"
        Me.AcceptButton = Me.CmdOK
        Me.CancelButton = Me.CmdCancel
        Me.ClientSize = New System.Drawing.Size(284, 112)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.LblUserID, Me.LblPassword, Me.TxtUserID, Me.TxtPassword, Me.CmdOK, Me.CmdCancel})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "FrmLogin"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CALTETRO Login"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
