<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmChangePassWord
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ErrPro = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.TxtCurrentPW = New System.Windows.Forms.TextBox()
        Me.GB = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtUserName = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtConfPW = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtNewPW = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CmbUserID = New System.Windows.Forms.ComboBox()
        Me.LblUserID = New System.Windows.Forms.Label()
        Me.CmdCancel = New System.Windows.Forms.Button()
        Me.CmdOK = New System.Windows.Forms.Button()
        CType(Me.ErrPro, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB.SuspendLayout()
        Me.SuspendLayout()
        '
        'ErrPro
        '
        Me.ErrPro.ContainerControl = Me
        '
        'TxtCurrentPW
        '
        Me.TxtCurrentPW.BackColor = System.Drawing.SystemColors.Control
        Me.TxtCurrentPW.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtCurrentPW.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCurrentPW.Location = New System.Drawing.Point(137, 114)
        Me.TxtCurrentPW.MaxLength = 10
        Me.TxtCurrentPW.Name = "TxtCurrentPW"
        Me.TxtCurrentPW.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TxtCurrentPW.Size = New System.Drawing.Size(130, 22)
        Me.TxtCurrentPW.TabIndex = 2
        '
        'GB
        '
        Me.GB.Controls.Add(Me.Label5)
        Me.GB.Controls.Add(Me.TxtUserName)
        Me.GB.Controls.Add(Me.Label3)
        Me.GB.Controls.Add(Me.TxtConfPW)
        Me.GB.Controls.Add(Me.Label2)
        Me.GB.Controls.Add(Me.TxtNewPW)
        Me.GB.Controls.Add(Me.Label1)
        Me.GB.Controls.Add(Me.CmbUserID)
        Me.GB.Controls.Add(Me.TxtCurrentPW)
        Me.GB.Controls.Add(Me.LblUserID)
        Me.GB.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GB.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GB.Location = New System.Drawing.Point(31, 21)
        Me.GB.Name = "GB"
        Me.GB.Size = New System.Drawing.Size(295, 237)
        Me.GB.TabIndex = 12
        Me.GB.TabStop = False
        Me.GB.Text = "User Details"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(64, 80)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(67, 15)
        Me.Label5.TabIndex = 31
        Me.Label5.Text = "User Name"
        '
        'TxtUserName
        '
        Me.TxtUserName.BackColor = System.Drawing.SystemColors.Control
        Me.TxtUserName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtUserName.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtUserName.Location = New System.Drawing.Point(137, 77)
        Me.TxtUserName.MaxLength = 25
        Me.TxtUserName.Name = "TxtUserName"
        Me.TxtUserName.ReadOnly = True
        Me.TxtUserName.Size = New System.Drawing.Size(130, 22)
        Me.TxtUserName.TabIndex = 1
        Me.TxtUserName.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(23, 191)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(108, 15)
        Me.Label3.TabIndex = 27
        Me.Label3.Text = "Confirm Password"
        '
        'TxtConfPW
        '
        Me.TxtConfPW.BackColor = System.Drawing.SystemColors.Control
        Me.TxtConfPW.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtConfPW.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtConfPW.Location = New System.Drawing.Point(137, 188)
        Me.TxtConfPW.MaxLength = 10
        Me.TxtConfPW.Name = "TxtConfPW"
        Me.TxtConfPW.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TxtConfPW.Size = New System.Drawing.Size(130, 22)
        Me.TxtConfPW.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(46, 154)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(85, 15)
        Me.Label2.TabIndex = 25
        Me.Label2.Text = "New Password"
        '
        'TxtNewPW
        '
        Me.TxtNewPW.BackColor = System.Drawing.SystemColors.Control
        Me.TxtNewPW.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtNewPW.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNewPW.Location = New System.Drawing.Point(137, 151)
        Me.TxtNewPW.MaxLength = 10
        Me.TxtNewPW.Name = "TxtNewPW"
        Me.TxtNewPW.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TxtNewPW.Size = New System.Drawing.Size(130, 22)
        Me.TxtNewPW.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(24, 116)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(107, 15)
        Me.Label1.TabIndex = 23
        Me.Label1.Text = "Current Password"
        '
        'CmbUserID
        '
        Me.CmbUserID.AllowDrop = True
        Me.CmbUserID.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.CmbUserID.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbUserID.BackColor = System.Drawing.SystemColors.Control
        Me.CmbUserID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbUserID.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmbUserID.FormattingEnabled = True
        Me.CmbUserID.Location = New System.Drawing.Point(137, 39)
        Me.CmbUserID.Name = "CmbUserID"
        Me.CmbUserID.Size = New System.Drawing.Size(130, 27)
        Me.CmbUserID.Sorted = True
        Me.CmbUserID.TabIndex = 0
        '
        'LblUserID
        '
        Me.LblUserID.AutoSize = True
        Me.LblUserID.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblUserID.Location = New System.Drawing.Point(82, 42)
        Me.LblUserID.Name = "LblUserID"
        Me.LblUserID.Size = New System.Drawing.Size(49, 15)
        Me.LblUserID.TabIndex = 21
        Me.LblUserID.Text = "User ID"
        '
        'CmdCancel
        '
        Me.CmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CmdCancel.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.Location = New System.Drawing.Point(257, 277)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(68, 29)
        Me.CmdCancel.TabIndex = 13
        Me.CmdCancel.TabStop = False
        Me.CmdCancel.Text = "&Cancel"
        Me.CmdCancel.UseVisualStyleBackColor = True
        '
        'CmdOK
        '
        Me.CmdOK.Enabled = False
        Me.CmdOK.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdOK.Location = New System.Drawing.Point(168, 277)
        Me.CmdOK.Name = "CmdOK"
        Me.CmdOK.Size = New System.Drawing.Size(68, 29)
        Me.CmdOK.TabIndex = 14
        Me.CmdOK.TabStop = False
        Me.CmdOK.Text = "&OK"
        Me.CmdOK.UseVisualStyleBackColor = True
        '
        'FrmChangePassWord
        '
        Me.AcceptButton = Me.CmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CmdCancel
        Me.ClientSize = New System.Drawing.Size(360, 318)
        Me.Controls.Add(Me.CmdOK)
        Me.Controls.Add(Me.CmdCancel)
        Me.Controls.Add(Me.GB)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmChangePassWord"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Change Password"
        CType(Me.ErrPro, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB.ResumeLayout(False)
        Me.GB.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ErrPro As System.Windows.Forms.ErrorProvider
    Friend WithEvents GB As System.Windows.Forms.GroupBox
    Friend WithEvents TxtCurrentPW As System.Windows.Forms.TextBox
    Friend WithEvents LblUserID As System.Windows.Forms.Label
    Friend WithEvents CmbUserID As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtNewPW As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtConfPW As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxtUserName As System.Windows.Forms.TextBox
    Friend WithEvents CmdOK As System.Windows.Forms.Button
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
End Class
