<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDBSelection
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rbOLD_DB = New System.Windows.Forms.RadioButton()
        Me.rbGeoDB = New System.Windows.Forms.RadioButton()
        Me.btnLoadDB = New System.Windows.Forms.Button()
        Me.ProBar = New System.Windows.Forms.ProgressBar()
        Me.fldBrowse = New System.Windows.Forms.FolderBrowserDialog()
        Me.Process1 = New System.Diagnostics.Process()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.grpCalType = New System.Windows.Forms.GroupBox()
        Me.rbMH_NonSeismic = New System.Windows.Forms.RadioButton()
        Me.rbMH_Seismic = New System.Windows.Forms.RadioButton()
        Me.GroupBox1.SuspendLayout()
        Me.grpCalType.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbOLD_DB)
        Me.GroupBox1.Controls.Add(Me.rbGeoDB)
        Me.GroupBox1.Location = New System.Drawing.Point(45, 34)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Size = New System.Drawing.Size(331, 101)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Database Selection"
        '
        'rbOLD_DB
        '
        Me.rbOLD_DB.AutoSize = True
        Me.rbOLD_DB.Location = New System.Drawing.Point(41, 65)
        Me.rbOLD_DB.Margin = New System.Windows.Forms.Padding(4)
        Me.rbOLD_DB.Name = "rbOLD_DB"
        Me.rbOLD_DB.Size = New System.Drawing.Size(157, 21)
        Me.rbOLD_DB.TabIndex = 1
        Me.rbOLD_DB.TabStop = True
        Me.rbOLD_DB.Text = "CALTETRO Exported File "
        Me.rbOLD_DB.UseVisualStyleBackColor = True
        '
        'rbGeoDB
        '
        Me.rbGeoDB.AutoSize = True
        Me.rbGeoDB.Location = New System.Drawing.Point(41, 37)
        Me.rbGeoDB.Margin = New System.Windows.Forms.Padding(4)
        Me.rbGeoDB.Name = "rbGeoDB"
        Me.rbGeoDB.Size = New System.Drawing.Size(176, 21)
        Me.rbGeoDB.TabIndex = 0
        Me.rbGeoDB.TabStop = True
        Me.rbGeoDB.Text = "ESRI Geodatabase File"
        Me.rbGeoDB.UseVisualStyleBackColor = True
        '
        'btnLoadDB
        '
        Me.btnLoadDB.Location = New System.Drawing.Point(248, 272)
        Me.btnLoadDB.Margin = New System.Windows.Forms.Padding(4)
        Me.btnLoadDB.Name = "btnLoadDB"
        Me.btnLoadDB.Size = New System.Drawing.Size(128, 28)
        Me.btnLoadDB.TabIndex = 6
        Me.btnLoadDB.Text = "Load Data"
        Me.btnLoadDB.UseVisualStyleBackColor = True
        '
        'ProBar
        '
        Me.ProBar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ProBar.Enabled = False
        Me.ProBar.Location = New System.Drawing.Point(0, 362)
        Me.ProBar.Margin = New System.Windows.Forms.Padding(4)
        Me.ProBar.Name = "ProBar"
        Me.ProBar.Size = New System.Drawing.Size(436, 28)
        Me.ProBar.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProBar.TabIndex = 8
        Me.ProBar.Visible = False
        '
        'Process1
        '
        Me.Process1.StartInfo.Domain = ""
        Me.Process1.StartInfo.LoadUserProfile = False
        Me.Process1.StartInfo.Password = Nothing
        Me.Process1.StartInfo.StandardErrorEncoding = Nothing
        Me.Process1.StartInfo.StandardOutputEncoding = Nothing
        Me.Process1.StartInfo.UserName = ""
        Me.Process1.SynchronizingObject = Me
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblStatus.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.ForeColor = System.Drawing.Color.Blue
        Me.lblStatus.Location = New System.Drawing.Point(0, 330)
        Me.lblStatus.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(436, 32)
        Me.lblStatus.TabIndex = 9
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblStatus.UseCompatibleTextRendering = True
        '
        'grpCalType
        '
        Me.grpCalType.Controls.Add(Me.rbMH_NonSeismic)
        Me.grpCalType.Controls.Add(Me.rbMH_Seismic)
        Me.grpCalType.Location = New System.Drawing.Point(45, 143)
        Me.grpCalType.Margin = New System.Windows.Forms.Padding(4)
        Me.grpCalType.Name = "grpCalType"
        Me.grpCalType.Padding = New System.Windows.Forms.Padding(4)
        Me.grpCalType.Size = New System.Drawing.Size(331, 101)
        Me.grpCalType.TabIndex = 10
        Me.grpCalType.TabStop = False
        Me.grpCalType.Text = "Calculation Type"
        '
        'rbMH_NonSeismic
        '
        Me.rbMH_NonSeismic.AutoSize = True
        Me.rbMH_NonSeismic.Location = New System.Drawing.Point(41, 65)
        Me.rbMH_NonSeismic.Margin = New System.Windows.Forms.Padding(4)
        Me.rbMH_NonSeismic.Name = "rbMH_NonSeismic"
        Me.rbMH_NonSeismic.Size = New System.Drawing.Size(224, 21)
        Me.rbMH_NonSeismic.TabIndex = 1
        Me.rbMH_NonSeismic.TabStop = True
        Me.rbMH_NonSeismic.Text = "Multi Hazard Excluding Seismic"
        Me.rbMH_NonSeismic.UseVisualStyleBackColor = True
        '
        'rbMH_Seismic
        '
        Me.rbMH_Seismic.AutoSize = True
        Me.rbMH_Seismic.Checked = True
        Me.rbMH_Seismic.Location = New System.Drawing.Point(41, 37)
        Me.rbMH_Seismic.Margin = New System.Windows.Forms.Padding(4)
        Me.rbMH_Seismic.Name = "rbMH_Seismic"
        Me.rbMH_Seismic.Size = New System.Drawing.Size(220, 21)
        Me.rbMH_Seismic.TabIndex = 0
        Me.rbMH_Seismic.TabStop = True
        Me.rbMH_Seismic.Text = "Multi Hazard Including Seismic"
        Me.rbMH_Seismic.UseVisualStyleBackColor = True
        '
        'frmDBSelection
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(436, 390)
        Me.Controls.Add(Me.grpCalType)
        Me.Controls.Add(Me.btnLoadDB)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.ProBar)
        Me.Controls.Add(Me.GroupBox1)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDBSelection"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Database Selection"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.grpCalType.ResumeLayout(False)
        Me.grpCalType.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbOLD_DB As System.Windows.Forms.RadioButton
    Friend WithEvents rbGeoDB As System.Windows.Forms.RadioButton
    Friend WithEvents btnLoadDB As System.Windows.Forms.Button
    Friend WithEvents ProBar As System.Windows.Forms.ProgressBar
    Friend WithEvents fldBrowse As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents Process1 As System.Diagnostics.Process
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents grpCalType As System.Windows.Forms.GroupBox
    Friend WithEvents rbMH_NonSeismic As System.Windows.Forms.RadioButton
    Friend WithEvents rbMH_Seismic As System.Windows.Forms.RadioButton
End Class
