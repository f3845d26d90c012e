<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSideBar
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSideBar))
        Me.Frame6 = New System.Windows.Forms.GroupBox()
        Me.TxtRegister = New System.Windows.Forms.TextBox()
        Me.Image6 = New System.Windows.Forms.PictureBox()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.TxtLogIn = New System.Windows.Forms.TextBox()
        Me.Image2 = New System.Windows.Forms.PictureBox()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.Picture1 = New System.Windows.Forms.Panel()
        Me.CmdMethodology = New System.Windows.Forms.Button()
        Me.CmdValidationDoc = New System.Windows.Forms.Button()
        Me.CmdSelectDatabase = New System.Windows.Forms.Button()
        Me.CmdLogOff = New System.Windows.Forms.Button()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.Image3 = New System.Windows.Forms.PictureBox()
        Me.Frame4 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LblDate = New System.Windows.Forms.Label()
        Me.lblVer = New System.Windows.Forms.Label()
        Me.Image4 = New System.Windows.Forms.PictureBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.TxtUserName = New System.Windows.Forms.TextBox()
        Me.Image1 = New System.Windows.Forms.PictureBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.DGV = New System.Windows.Forms.DataGridView()
        Me.Frame6.SuspendLayout()
        CType(Me.Image6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame2.SuspendLayout()
        CType(Me.Image2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3.SuspendLayout()
        Me.Picture1.SuspendLayout()
        CType(Me.Image3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame4.SuspendLayout()
        CType(Me.Image4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame1.SuspendLayout()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Frame6
        '
        Me.Frame6.BackColor = System.Drawing.SystemColors.Control
        Me.Frame6.Controls.Add(Me.TxtRegister)
        Me.Frame6.Controls.Add(Me.Image6)
        Me.Frame6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Frame6.Location = New System.Drawing.Point(8, 392)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame6.Size = New System.Drawing.Size(161, 41)
        Me.Frame6.TabIndex = 23
        Me.Frame6.TabStop = False
        Me.Frame6.Text = "       Register to"
        Me.Frame6.Visible = False
        '
        'TxtRegister
        '
        Me.TxtRegister.AcceptsReturn = True
        Me.TxtRegister.BackColor = System.Drawing.SystemColors.Control
        Me.TxtRegister.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtRegister.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtRegister.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRegister.ForeColor = System.Drawing.Color.Black
        Me.TxtRegister.Location = New System.Drawing.Point(8, 20)
        Me.TxtRegister.MaxLength = 0
        Me.TxtRegister.Name = "TxtRegister"
        Me.TxtRegister.ReadOnly = True
        Me.TxtRegister.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtRegister.Size = New System.Drawing.Size(145, 14)
        Me.TxtRegister.TabIndex = 19
        Me.TxtRegister.TabStop = False
        Me.TxtRegister.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Image6
        '
        Me.Image6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image6.Image = CType(resources.GetObject("Image6.Image"), System.Drawing.Image)
        Me.Image6.Location = New System.Drawing.Point(7, -2)
        Me.Image6.Name = "Image6"
        Me.Image6.Size = New System.Drawing.Size(16, 16)
        Me.Image6.TabIndex = 20
        Me.Image6.TabStop = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.TxtLogIn)
        Me.Frame2.Controls.Add(Me.Image2)
        Me.Frame2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Frame2.Location = New System.Drawing.Point(9, 262)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(161, 41)
        Me.Frame2.TabIndex = 21
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "      Time Log-in"
        '
        'TxtLogIn
        '
        Me.TxtLogIn.AcceptsReturn = True
        Me.TxtLogIn.BackColor = System.Drawing.SystemColors.Control
        Me.TxtLogIn.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtLogIn.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtLogIn.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLogIn.ForeColor = System.Drawing.Color.Black
        Me.TxtLogIn.Location = New System.Drawing.Point(8, 16)
        Me.TxtLogIn.MaxLength = 0
        Me.TxtLogIn.Name = "TxtLogIn"
        Me.TxtLogIn.ReadOnly = True
        Me.TxtLogIn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtLogIn.Size = New System.Drawing.Size(145, 14)
        Me.TxtLogIn.TabIndex = 9
        Me.TxtLogIn.TabStop = False
        Me.TxtLogIn.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Image2
        '
        Me.Image2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image2.Image = CType(resources.GetObject("Image2.Image"), System.Drawing.Image)
        Me.Image2.Location = New System.Drawing.Point(8, 0)
        Me.Image2.Name = "Image2"
        Me.Image2.Size = New System.Drawing.Size(16, 16)
        Me.Image2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Image2.TabIndex = 10
        Me.Image2.TabStop = False
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.Picture1)
        Me.Frame3.Controls.Add(Me.Image3)
        Me.Frame3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3.ForeColor = System.Drawing.Color.Black
        Me.Frame3.Location = New System.Drawing.Point(9, 12)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(160, 189)
        Me.Frame3.TabIndex = 20
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "       Menu Explorer"
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.SystemColors.Control
        Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture1.Controls.Add(Me.CmdMethodology)
        Me.Picture1.Controls.Add(Me.CmdValidationDoc)
        Me.Picture1.Controls.Add(Me.CmdSelectDatabase)
        Me.Picture1.Controls.Add(Me.CmdLogOff)
        Me.Picture1.Controls.Add(Me.CmdExit)
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Picture1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Picture1.Location = New System.Drawing.Point(15, 24)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(129, 156)
        Me.Picture1.TabIndex = 6
        Me.Picture1.TabStop = True
        '
        'CmdMethodology
        '
        Me.CmdMethodology.BackColor = System.Drawing.SystemColors.Control
        Me.CmdMethodology.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdMethodology.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdMethodology.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdMethodology.Location = New System.Drawing.Point(2, 6)
        Me.CmdMethodology.Name = "CmdMethodology"
        Me.CmdMethodology.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdMethodology.Size = New System.Drawing.Size(121, 25)
        Me.CmdMethodology.TabIndex = 0
        Me.CmdMethodology.Text = "&CALTETRO Methodology"
        Me.CmdMethodology.UseVisualStyleBackColor = False
        '
        'CmdValidationDoc
        '
        Me.CmdValidationDoc.BackColor = System.Drawing.SystemColors.Control
        Me.CmdValidationDoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdValidationDoc.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdValidationDoc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdValidationDoc.Location = New System.Drawing.Point(2, 34)
        Me.CmdValidationDoc.Name = "CmdValidationDoc"
        Me.CmdValidationDoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdValidationDoc.Size = New System.Drawing.Size(121, 25)
        Me.CmdValidationDoc.TabIndex = 1
        Me.CmdValidationDoc.Text = "&Data Validation Doc"
        Me.CmdValidationDoc.UseVisualStyleBackColor = False
        '
        'CmdSelectDatabase
        '
        Me.CmdSelectDatabase.BackColor = System.Drawing.SystemColors.Control
        Me.CmdSelectDatabase.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdSelectDatabase.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSelectDatabase.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdSelectDatabase.Location = New System.Drawing.Point(3, 64)
        Me.CmdSelectDatabase.Name = "CmdSelectDatabase"
        Me.CmdSelectDatabase.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdSelectDatabase.Size = New System.Drawing.Size(121, 25)
        Me.CmdSelectDatabase.TabIndex = 2
        Me.CmdSelectDatabase.Text = "Select Database"
        Me.CmdSelectDatabase.UseVisualStyleBackColor = False
        '
        'CmdLogOff
        '
        Me.CmdLogOff.BackColor = System.Drawing.SystemColors.Control
        Me.CmdLogOff.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdLogOff.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdLogOff.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdLogOff.Location = New System.Drawing.Point(2, 95)
        Me.CmdLogOff.Name = "CmdLogOff"
        Me.CmdLogOff.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdLogOff.Size = New System.Drawing.Size(121, 25)
        Me.CmdLogOff.TabIndex = 4
        Me.CmdLogOff.Text = "&Log Off"
        Me.CmdLogOff.UseVisualStyleBackColor = False
        '
        'CmdExit
        '
        Me.CmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.CmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdExit.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdExit.Location = New System.Drawing.Point(2, 126)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(121, 25)
        Me.CmdExit.TabIndex = 5
        Me.CmdExit.Text = "&Exit"
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'Image3
        '
        Me.Image3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image3.Image = CType(resources.GetObject("Image3.Image"), System.Drawing.Image)
        Me.Image3.Location = New System.Drawing.Point(8, 0)
        Me.Image3.Name = "Image3"
        Me.Image3.Size = New System.Drawing.Size(16, 16)
        Me.Image3.TabIndex = 7
        Me.Image3.TabStop = False
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me.Label1)
        Me.Frame4.Controls.Add(Me.LblDate)
        Me.Frame4.Controls.Add(Me.lblVer)
        Me.Frame4.Controls.Add(Me.Image4)
        Me.Frame4.Controls.Add(Me.Label3)
        Me.Frame4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Frame4.Location = New System.Drawing.Point(8, 319)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(161, 57)
        Me.Frame4.TabIndex = 19
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "      Version"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(5, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(44, 16)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Date:"
        '
        'LblDate
        '
        Me.LblDate.BackColor = System.Drawing.SystemColors.Control
        Me.LblDate.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblDate.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblDate.ForeColor = System.Drawing.Color.Black
        Me.LblDate.Location = New System.Drawing.Point(55, 16)
        Me.LblDate.Name = "LblDate"
        Me.LblDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblDate.Size = New System.Drawing.Size(103, 16)
        Me.LblDate.TabIndex = 3
        Me.LblDate.Text = "21-03-2011"
        '
        'lblVer
        '
        Me.lblVer.BackColor = System.Drawing.SystemColors.Control
        Me.lblVer.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblVer.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVer.ForeColor = System.Drawing.Color.Black
        Me.lblVer.Location = New System.Drawing.Point(56, 33)
        Me.lblVer.Name = "lblVer"
        Me.lblVer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblVer.Size = New System.Drawing.Size(92, 13)
        Me.lblVer.TabIndex = 1
        Me.lblVer.Text = "1.0.0"
        '
        'Image4
        '
        Me.Image4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image4.Image = CType(resources.GetObject("Image4.Image"), System.Drawing.Image)
        Me.Image4.Location = New System.Drawing.Point(8, 0)
        Me.Image4.Name = "Image4"
        Me.Image4.Size = New System.Drawing.Size(16, 16)
        Me.Image4.TabIndex = 5
        Me.Image4.TabStop = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(5, 32)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(58, 22)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Version:"
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.TxtUserName)
        Me.Frame1.Controls.Add(Me.Image1)
        Me.Frame1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Frame1.Location = New System.Drawing.Point(9, 207)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(161, 41)
        Me.Frame1.TabIndex = 22
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "       User Name"
        '
        'TxtUserName
        '
        Me.TxtUserName.AcceptsReturn = True
        Me.TxtUserName.BackColor = System.Drawing.SystemColors.Control
        Me.TxtUserName.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtUserName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtUserName.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtUserName.ForeColor = System.Drawing.Color.Black
        Me.TxtUserName.Location = New System.Drawing.Point(8, 16)
        Me.TxtUserName.MaxLength = 0
        Me.TxtUserName.Name = "TxtUserName"
        Me.TxtUserName.ReadOnly = True
        Me.TxtUserName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtUserName.Size = New System.Drawing.Size(145, 14)
        Me.TxtUserName.TabIndex = 11
        Me.TxtUserName.TabStop = False
        '
        'Image1
        '
        Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
        Me.Image1.Location = New System.Drawing.Point(7, -2)
        Me.Image1.Name = "Image1"
        Me.Image1.Size = New System.Drawing.Size(16, 16)
        Me.Image1.TabIndex = 12
        Me.Image1.TabStop = False
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 50000
        '
        'DGV
        '
        Me.DGV.BackgroundColor = System.Drawing.SystemColors.Control
        Me.DGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DGV.Location = New System.Drawing.Point(7, 392)
        Me.DGV.Margin = New System.Windows.Forms.Padding(2)
        Me.DGV.Name = "DGV"
        Me.DGV.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.DGV.RowHeadersVisible = False
        Me.DGV.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.AutoSizeToDisplayedHeaders
        Me.DGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV.Size = New System.Drawing.Size(162, 217)
        Me.DGV.TabIndex = 25
        '
        'FrmSideBar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(178, 620)
        Me.Controls.Add(Me.DGV)
        Me.Controls.Add(Me.Frame6)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.Frame4)
        Me.Controls.Add(Me.Frame1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmSideBar"
        Me.ShowInTaskbar = False
        Me.Text = "Side Bar"
        Me.Frame6.ResumeLayout(False)
        Me.Frame6.PerformLayout()
        CType(Me.Image6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        CType(Me.Image2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3.ResumeLayout(False)
        Me.Picture1.ResumeLayout(False)
        CType(Me.Image3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame4.ResumeLayout(False)
        CType(Me.Image4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents Frame6 As System.Windows.Forms.GroupBox
    Public WithEvents TxtRegister As System.Windows.Forms.TextBox
    Public WithEvents Image6 As System.Windows.Forms.PictureBox
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents TxtLogIn As System.Windows.Forms.TextBox
    Public WithEvents Image2 As System.Windows.Forms.PictureBox
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents Picture1 As System.Windows.Forms.Panel
    Public WithEvents Image3 As System.Windows.Forms.PictureBox
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents LblDate As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents lblVer As System.Windows.Forms.Label
    Public WithEvents Image4 As System.Windows.Forms.PictureBox
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents TxtUserName As System.Windows.Forms.TextBox
    Public WithEvents Image1 As System.Windows.Forms.PictureBox
    Public WithEvents CmdMethodology As System.Windows.Forms.Button
    Public WithEvents CmdValidationDoc As System.Windows.Forms.Button
    Public WithEvents CmdSelectDatabase As System.Windows.Forms.Button
    Public WithEvents CmdLogOff As System.Windows.Forms.Button
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents DGV As System.Windows.Forms.DataGridView
End Class
