<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmWMP_DataExport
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
        Me.CmdCancel = New System.Windows.Forms.Button()
        Me.CmdOK = New System.Windows.Forms.Button()
        Me.dtObservationDate = New System.Windows.Forms.DateTimePicker()
        Me.GB = New System.Windows.Forms.GroupBox()
        Me.rbGenerateFile = New System.Windows.Forms.RadioButton()
        Me.rbSynchronization = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.dgv = New System.Windows.Forms.DataGridView()
        CType(Me.ErrPro, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.dgv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ErrPro
        '
        Me.ErrPro.ContainerControl = Me
        '
        'CmdCancel
        '
        Me.CmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CmdCancel.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCancel.Location = New System.Drawing.Point(343, 408)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(68, 29)
        Me.CmdCancel.TabIndex = 13
        Me.CmdCancel.TabStop = False
        Me.CmdCancel.Text = "&Exit"
        Me.CmdCancel.UseVisualStyleBackColor = True
        '
        'CmdOK
        '
        Me.CmdOK.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdOK.Location = New System.Drawing.Point(269, 408)
        Me.CmdOK.Name = "CmdOK"
        Me.CmdOK.Size = New System.Drawing.Size(68, 29)
        Me.CmdOK.TabIndex = 14
        Me.CmdOK.TabStop = False
        Me.CmdOK.Text = "&OK"
        Me.CmdOK.UseVisualStyleBackColor = True
        '
        'dtObservationDate
        '
        Me.dtObservationDate.CustomFormat = "ddMMMMyyyy"
        Me.dtObservationDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtObservationDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtObservationDate.Location = New System.Drawing.Point(257, 363)
        Me.dtObservationDate.MinDate = New Date(2014, 1, 1, 0, 0, 0, 0)
        Me.dtObservationDate.Name = "dtObservationDate"
        Me.dtObservationDate.Size = New System.Drawing.Size(154, 22)
        Me.dtObservationDate.TabIndex = 106
        Me.dtObservationDate.Value = New Date(2016, 8, 30, 0, 0, 0, 0)
        '
        'GB
        '
        Me.GB.Controls.Add(Me.rbGenerateFile)
        Me.GB.Controls.Add(Me.rbSynchronization)
        Me.GB.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GB.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GB.Location = New System.Drawing.Point(31, 281)
        Me.GB.Name = "GB"
        Me.GB.Size = New System.Drawing.Size(380, 64)
        Me.GB.TabIndex = 12
        Me.GB.TabStop = False
        Me.GB.Text = "Option"
        '
        'rbGenerateFile
        '
        Me.rbGenerateFile.AutoSize = True
        Me.rbGenerateFile.Checked = True
        Me.rbGenerateFile.Location = New System.Drawing.Point(38, 25)
        Me.rbGenerateFile.Name = "rbGenerateFile"
        Me.rbGenerateFile.Size = New System.Drawing.Size(119, 23)
        Me.rbGenerateFile.TabIndex = 1
        Me.rbGenerateFile.TabStop = True
        Me.rbGenerateFile.Text = "Generate File"
        Me.rbGenerateFile.UseVisualStyleBackColor = True
        '
        'rbSynchronization
        '
        Me.rbSynchronization.AutoSize = True
        Me.rbSynchronization.Location = New System.Drawing.Point(202, 25)
        Me.rbSynchronization.Name = "rbSynchronization"
        Me.rbSynchronization.Size = New System.Drawing.Size(120, 23)
        Me.rbSynchronization.TabIndex = 0
        Me.rbSynchronization.Text = "Direct Upload"
        Me.rbSynchronization.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(122, 368)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(129, 16)
        Me.Label1.TabIndex = 107
        Me.Label1.Text = "Observation Date"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.dgv)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBox1.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(28, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(386, 252)
        Me.GroupBox1.TabIndex = 108
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Entry Status"
        '
        'dgv
        '
        Me.dgv.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv.Location = New System.Drawing.Point(3, 18)
        Me.dgv.Name = "dgv"
        Me.dgv.Size = New System.Drawing.Size(380, 231)
        Me.dgv.TabIndex = 0
        '
        'FrmWMP_DataExport
        '
        Me.AcceptButton = Me.CmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CmdCancel
        Me.ClientSize = New System.Drawing.Size(445, 460)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.dtObservationDate)
        Me.Controls.Add(Me.CmdOK)
        Me.Controls.Add(Me.CmdCancel)
        Me.Controls.Add(Me.GB)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmWMP_DataExport"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "WMP Data Management"
        CType(Me.ErrPro, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB.ResumeLayout(False)
        Me.GB.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.dgv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ErrPro As System.Windows.Forms.ErrorProvider
    Friend WithEvents CmdOK As System.Windows.Forms.Button
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents dtObservationDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents GB As System.Windows.Forms.GroupBox
    Friend WithEvents rbGenerateFile As System.Windows.Forms.RadioButton
    Friend WithEvents rbSynchronization As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents dgv As System.Windows.Forms.DataGridView
End Class
