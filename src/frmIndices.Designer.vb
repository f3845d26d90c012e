<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIndices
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
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmIndices))
        Me.pnlDB = New System.Windows.Forms.Panel()
        Me.cmbHazard = New System.Windows.Forms.ComboBox()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.dgvDB_OLD = New System.Windows.Forms.DataGridView()
        Me.ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Particular = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ExposureLow = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ExposureMedium = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ExposureHigh = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtOLD = New System.Windows.Forms.TextBox()
        Me.dgvDB_New = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.pnlControl = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.UpDownData = New System.Windows.Forms.NumericUpDown()
        Me.upDownScores = New System.Windows.Forms.NumericUpDown()
        Me.btnComparison = New System.Windows.Forms.Button()
        Me.btnClearFilter = New System.Windows.Forms.Button()
        Me.btnSuggestion = New System.Windows.Forms.Button()
        Me.btnExportWord = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnCalculation = New System.Windows.Forms.Button()
        Me.txtDB = New System.Windows.Forms.TextBox()
        Me.pnlIndices = New System.Windows.Forms.Panel()
        Me.tabIndices = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.dgvVC = New ADGV.AdvancedDataGridView()
        Me.TabPage10 = New System.Windows.Forms.TabPage()
        Me.dgvAZ = New ADGV.AdvancedDataGridView()
        Me.TabPage9 = New System.Windows.Forms.TabPage()
        Me.dgvLZ = New ADGV.AdvancedDataGridView()
        Me.TabPage8 = New System.Windows.Forms.TabPage()
        Me.dgvHZ = New ADGV.AdvancedDataGridView()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.dgvInf = New ADGV.AdvancedDataGridView()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.dgvModification = New ADGV.AdvancedDataGridView()
        Me.fldBrowse = New System.Windows.Forms.FolderBrowserDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnlDB.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.dgvDB_OLD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.dgvDB_New, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.pnlControl.SuspendLayout()
        CType(Me.UpDownData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.upDownScores, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlIndices.SuspendLayout()
        Me.tabIndices.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.dgvVC, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage10.SuspendLayout()
        CType(Me.dgvAZ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage9.SuspendLayout()
        CType(Me.dgvLZ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage8.SuspendLayout()
        CType(Me.dgvHZ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.dgvInf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        CType(Me.dgvModification, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlDB
        '
        Me.pnlDB.Controls.Add(Me.cmbHazard)
        Me.pnlDB.Controls.Add(Me.SplitContainer1)
        Me.pnlDB.Controls.Add(Me.pnlControl)
        Me.pnlDB.Controls.Add(Me.txtDB)
        Me.pnlDB.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlDB.Location = New System.Drawing.Point(0, 0)
        Me.pnlDB.Name = "pnlDB"
        Me.pnlDB.Size = New System.Drawing.Size(1268, 189)
        Me.pnlDB.TabIndex = 8
        '
        'cmbHazard
        '
        Me.cmbHazard.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHazard.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmbHazard.FormattingEnabled = True
        Me.cmbHazard.Location = New System.Drawing.Point(481, 32)
        Me.cmbHazard.Name = "cmbHazard"
        Me.cmbHazard.Size = New System.Drawing.Size(133, 21)
        Me.cmbHazard.TabIndex = 14
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 29)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.dgvDB_OLD)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.dgvDB_New)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel2)
        Me.SplitContainer1.Size = New System.Drawing.Size(1068, 160)
        Me.SplitContainer1.SplitterDistance = 521
        Me.SplitContainer1.TabIndex = 9
        '
        'dgvDB_OLD
        '
        Me.dgvDB_OLD.AllowUserToAddRows = False
        Me.dgvDB_OLD.AllowUserToDeleteRows = False
        Me.dgvDB_OLD.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvDB_OLD.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ID, Me.Particular, Me.ExposureLow, Me.ExposureMedium, Me.ExposureHigh})
        Me.dgvDB_OLD.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvDB_OLD.Location = New System.Drawing.Point(0, 29)
        Me.dgvDB_OLD.Name = "dgvDB_OLD"
        Me.dgvDB_OLD.Size = New System.Drawing.Size(521, 131)
        Me.dgvDB_OLD.TabIndex = 13
        Me.dgvDB_OLD.Tag = "settlement"
        '
        'ID
        '
        Me.ID.DataPropertyName = "ID"
        Me.ID.Frozen = True
        Me.ID.HeaderText = "ID"
        Me.ID.Name = "ID"
        Me.ID.Visible = False
        '
        'Particular
        '
        Me.Particular.DataPropertyName = "Particular"
        Me.Particular.Frozen = True
        Me.Particular.HeaderText = ""
        Me.Particular.Name = "Particular"
        Me.Particular.ReadOnly = True
        Me.Particular.Width = 150
        '
        'ExposureLow
        '
        Me.ExposureLow.DataPropertyName = "ExpLow"
        Me.ExposureLow.HeaderText = "Exposure Low"
        Me.ExposureLow.Name = "ExposureLow"
        Me.ExposureLow.ReadOnly = True
        '
        'ExposureMedium
        '
        Me.ExposureMedium.DataPropertyName = "ExpMedium"
        Me.ExposureMedium.HeaderText = "Exposure Medium"
        Me.ExposureMedium.Name = "ExposureMedium"
        Me.ExposureMedium.ReadOnly = True
        Me.ExposureMedium.Width = 120
        '
        'ExposureHigh
        '
        Me.ExposureHigh.DataPropertyName = "ExpHigh"
        Me.ExposureHigh.HeaderText = "Exposure High"
        Me.ExposureHigh.Name = "ExposureHigh"
        Me.ExposureHigh.ReadOnly = True
        Me.ExposureHigh.Width = 110
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.txtOLD)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(521, 29)
        Me.Panel1.TabIndex = 0
        '
        'txtOLD
        '
        Me.txtOLD.BackColor = System.Drawing.SystemColors.Control
        Me.txtOLD.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtOLD.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.txtOLD.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOLD.Location = New System.Drawing.Point(0, 14)
        Me.txtOLD.Name = "txtOLD"
        Me.txtOLD.Size = New System.Drawing.Size(521, 15)
        Me.txtOLD.TabIndex = 13
        Me.txtOLD.Text = "Previous Version"
        Me.txtOLD.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'dgvDB_New
        '
        Me.dgvDB_New.AllowUserToAddRows = False
        Me.dgvDB_New.AllowUserToDeleteRows = False
        Me.dgvDB_New.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvDB_New.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn5})
        Me.dgvDB_New.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvDB_New.Location = New System.Drawing.Point(0, 29)
        Me.dgvDB_New.Name = "dgvDB_New"
        Me.dgvDB_New.Size = New System.Drawing.Size(543, 131)
        Me.dgvDB_New.TabIndex = 14
        Me.dgvDB_New.Tag = "settlement"
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "ID"
        Me.DataGridViewTextBoxColumn1.Frozen = True
        Me.DataGridViewTextBoxColumn1.HeaderText = "ID"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.Visible = False
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "Particular"
        Me.DataGridViewTextBoxColumn2.Frozen = True
        Me.DataGridViewTextBoxColumn2.HeaderText = ""
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Width = 150
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.DataPropertyName = "ExpLow"
        Me.DataGridViewTextBoxColumn3.HeaderText = "Exposure Low"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.DataPropertyName = "ExpMedium"
        Me.DataGridViewTextBoxColumn4.HeaderText = "Exposure Medium"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.Width = 120
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.DataPropertyName = "ExpHigh"
        Me.DataGridViewTextBoxColumn5.HeaderText = "Exposure High"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.Width = 110
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.TextBox1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(543, 29)
        Me.Panel2.TabIndex = 1
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.SystemColors.Control
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(0, 14)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(543, 15)
        Me.TextBox1.TabIndex = 14
        Me.TextBox1.Text = "Latest Version"
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnlControl
        '
        Me.pnlControl.Controls.Add(Me.Label2)
        Me.pnlControl.Controls.Add(Me.Label1)
        Me.pnlControl.Controls.Add(Me.UpDownData)
        Me.pnlControl.Controls.Add(Me.upDownScores)
        Me.pnlControl.Controls.Add(Me.btnComparison)
        Me.pnlControl.Controls.Add(Me.btnClearFilter)
        Me.pnlControl.Controls.Add(Me.btnSuggestion)
        Me.pnlControl.Controls.Add(Me.btnExportWord)
        Me.pnlControl.Controls.Add(Me.btnSave)
        Me.pnlControl.Controls.Add(Me.btnCalculation)
        Me.pnlControl.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlControl.Location = New System.Drawing.Point(1068, 29)
        Me.pnlControl.Name = "pnlControl"
        Me.pnlControl.Size = New System.Drawing.Size(200, 160)
        Me.pnlControl.TabIndex = 8
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(17, 38)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 13)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Diff in Data (%)"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(17, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(87, 13)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Diff in Scores (%)"
        '
        'UpDownData
        '
        Me.UpDownData.Location = New System.Drawing.Point(110, 35)
        Me.UpDownData.Name = "UpDownData"
        Me.UpDownData.Size = New System.Drawing.Size(42, 20)
        Me.UpDownData.TabIndex = 12
        Me.UpDownData.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'upDownScores
        '
        Me.upDownScores.Location = New System.Drawing.Point(110, 9)
        Me.upDownScores.Name = "upDownScores"
        Me.upDownScores.Size = New System.Drawing.Size(42, 20)
        Me.upDownScores.TabIndex = 11
        Me.upDownScores.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'btnComparison
        '
        Me.btnComparison.Location = New System.Drawing.Point(45, 65)
        Me.btnComparison.Name = "btnComparison"
        Me.btnComparison.Size = New System.Drawing.Size(107, 37)
        Me.btnComparison.TabIndex = 10
        Me.btnComparison.Text = "Version Comparison"
        Me.btnComparison.UseVisualStyleBackColor = True
        '
        'btnClearFilter
        '
        Me.btnClearFilter.Enabled = False
        Me.btnClearFilter.Location = New System.Drawing.Point(45, 130)
        Me.btnClearFilter.Name = "btnClearFilter"
        Me.btnClearFilter.Size = New System.Drawing.Size(107, 24)
        Me.btnClearFilter.TabIndex = 9
        Me.btnClearFilter.Text = "Clear Filter"
        Me.btnClearFilter.UseVisualStyleBackColor = True
        '
        'btnSuggestion
        '
        Me.btnSuggestion.Location = New System.Drawing.Point(177, 10)
        Me.btnSuggestion.Name = "btnSuggestion"
        Me.btnSuggestion.Size = New System.Drawing.Size(107, 24)
        Me.btnSuggestion.TabIndex = 8
        Me.btnSuggestion.Text = "Suggestion"
        Me.btnSuggestion.UseVisualStyleBackColor = True
        Me.btnSuggestion.Visible = False
        '
        'btnExportWord
        '
        Me.btnExportWord.Location = New System.Drawing.Point(45, 104)
        Me.btnExportWord.Name = "btnExportWord"
        Me.btnExportWord.Size = New System.Drawing.Size(107, 24)
        Me.btnExportWord.TabIndex = 7
        Me.btnExportWord.Text = "Village Profile"
        Me.btnExportWord.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(177, 66)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(107, 24)
        Me.btnSave.TabIndex = 6
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        Me.btnSave.Visible = False
        '
        'btnCalculation
        '
        Me.btnCalculation.Location = New System.Drawing.Point(177, 38)
        Me.btnCalculation.Name = "btnCalculation"
        Me.btnCalculation.Size = New System.Drawing.Size(107, 24)
        Me.btnCalculation.TabIndex = 5
        Me.btnCalculation.Text = "Enable Editing"
        Me.btnCalculation.UseVisualStyleBackColor = True
        Me.btnCalculation.Visible = False
        '
        'txtDB
        '
        Me.txtDB.BackColor = System.Drawing.Color.Gainsboro
        Me.txtDB.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDB.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtDB.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDB.Location = New System.Drawing.Point(0, 0)
        Me.txtDB.Name = "txtDB"
        Me.txtDB.Size = New System.Drawing.Size(1268, 29)
        Me.txtDB.TabIndex = 0
        Me.txtDB.Text = "Dashboard"
        Me.txtDB.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnlIndices
        '
        Me.pnlIndices.Controls.Add(Me.tabIndices)
        Me.pnlIndices.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlIndices.Location = New System.Drawing.Point(0, 189)
        Me.pnlIndices.Name = "pnlIndices"
        Me.pnlIndices.Size = New System.Drawing.Size(1268, 513)
        Me.pnlIndices.TabIndex = 9
        '
        'tabIndices
        '
        Me.tabIndices.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.tabIndices.Controls.Add(Me.TabPage1)
        Me.tabIndices.Controls.Add(Me.TabPage10)
        Me.tabIndices.Controls.Add(Me.TabPage9)
        Me.tabIndices.Controls.Add(Me.TabPage8)
        Me.tabIndices.Controls.Add(Me.TabPage2)
        Me.tabIndices.Controls.Add(Me.TabPage3)
        Me.tabIndices.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabIndices.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabIndices.Location = New System.Drawing.Point(0, 0)
        Me.tabIndices.Multiline = True
        Me.tabIndices.Name = "tabIndices"
        Me.tabIndices.SelectedIndex = 0
        Me.tabIndices.Size = New System.Drawing.Size(1268, 513)
        Me.tabIndices.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.tabIndices.TabIndex = 9
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Panel4)
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(1260, 484)
        Me.TabPage1.TabIndex = 5
        Me.TabPage1.Text = "Village/Settlement"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.dgvVC)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1260, 484)
        Me.Panel4.TabIndex = 4
        '
        'dgvVC
        '
        Me.dgvVC.AutoGenerateContextFilters = True
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvVC.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvVC.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvVC.DateWithTime = False
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvVC.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvVC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvVC.Location = New System.Drawing.Point(0, 0)
        Me.dgvVC.Name = "dgvVC"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvVC.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvVC.Size = New System.Drawing.Size(1260, 484)
        Me.dgvVC.TabIndex = 0
        Me.dgvVC.Tag = "settlement"
        Me.dgvVC.TimeFilter = False
        '
        'TabPage10
        '
        Me.TabPage10.Controls.Add(Me.dgvAZ)
        Me.TabPage10.Location = New System.Drawing.Point(4, 25)
        Me.TabPage10.Name = "TabPage10"
        Me.TabPage10.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage10.Size = New System.Drawing.Size(1276, 484)
        Me.TabPage10.TabIndex = 1
        Me.TabPage10.Text = "Activity Zone"
        Me.TabPage10.UseVisualStyleBackColor = True
        '
        'dgvAZ
        '
        Me.dgvAZ.AutoGenerateContextFilters = True
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvAZ.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvAZ.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvAZ.DateWithTime = False
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvAZ.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgvAZ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvAZ.Location = New System.Drawing.Point(3, 3)
        Me.dgvAZ.Name = "dgvAZ"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvAZ.RowHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.dgvAZ.Size = New System.Drawing.Size(1270, 478)
        Me.dgvAZ.TabIndex = 1
        Me.dgvAZ.Tag = "Activity_Zone"
        Me.dgvAZ.TimeFilter = False
        '
        'TabPage9
        '
        Me.TabPage9.Controls.Add(Me.dgvLZ)
        Me.TabPage9.Location = New System.Drawing.Point(4, 25)
        Me.TabPage9.Name = "TabPage9"
        Me.TabPage9.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage9.Size = New System.Drawing.Size(1276, 484)
        Me.TabPage9.TabIndex = 0
        Me.TabPage9.Text = "Living Zone"
        Me.TabPage9.UseVisualStyleBackColor = True
        '
        'dgvLZ
        '
        Me.dgvLZ.AutoGenerateContextFilters = True
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvLZ.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.dgvLZ.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvLZ.DateWithTime = False
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvLZ.DefaultCellStyle = DataGridViewCellStyle8
        Me.dgvLZ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvLZ.Location = New System.Drawing.Point(3, 3)
        Me.dgvLZ.Name = "dgvLZ"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvLZ.RowHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.dgvLZ.Size = New System.Drawing.Size(1270, 478)
        Me.dgvLZ.TabIndex = 2
        Me.dgvLZ.Tag = "Living_Zone"
        Me.dgvLZ.TimeFilter = False
        '
        'TabPage8
        '
        Me.TabPage8.Controls.Add(Me.dgvHZ)
        Me.TabPage8.Location = New System.Drawing.Point(4, 25)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage8.Size = New System.Drawing.Size(1276, 484)
        Me.TabPage8.TabIndex = 4
        Me.TabPage8.Text = "Hazard Zone"
        Me.TabPage8.UseVisualStyleBackColor = True
        '
        'dgvHZ
        '
        Me.dgvHZ.AutoGenerateContextFilters = True
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvHZ.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle10
        Me.dgvHZ.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvHZ.DateWithTime = False
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvHZ.DefaultCellStyle = DataGridViewCellStyle11
        Me.dgvHZ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvHZ.Location = New System.Drawing.Point(3, 3)
        Me.dgvHZ.Name = "dgvHZ"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvHZ.RowHeadersDefaultCellStyle = DataGridViewCellStyle12
        Me.dgvHZ.Size = New System.Drawing.Size(1270, 478)
        Me.dgvHZ.TabIndex = 3
        Me.dgvHZ.Tag = "Hazard_Zones"
        Me.dgvHZ.TimeFilter = False
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.dgvInf)
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(1276, 484)
        Me.TabPage2.TabIndex = 6
        Me.TabPage2.Text = "Infrastructure"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'dgvInf
        '
        Me.dgvInf.AutoGenerateContextFilters = True
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvInf.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle13
        Me.dgvInf.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvInf.DateWithTime = False
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle14.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvInf.DefaultCellStyle = DataGridViewCellStyle14
        Me.dgvInf.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvInf.Location = New System.Drawing.Point(0, 0)
        Me.dgvInf.Name = "dgvInf"
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle15.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvInf.RowHeadersDefaultCellStyle = DataGridViewCellStyle15
        Me.dgvInf.Size = New System.Drawing.Size(1276, 484)
        Me.dgvInf.TabIndex = 4
        Me.dgvInf.Tag = "Infra_exposure"
        Me.dgvInf.TimeFilter = False
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.dgvModification)
        Me.TabPage3.Location = New System.Drawing.Point(4, 25)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(1276, 484)
        Me.TabPage3.TabIndex = 7
        Me.TabPage3.Text = "Modification Summary"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'dgvModification
        '
        Me.dgvModification.AutoGenerateContextFilters = True
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle16.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle16.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle16.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle16.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle16.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvModification.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle16
        Me.dgvModification.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvModification.DateWithTime = False
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle17.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle17.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle17.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle17.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle17.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvModification.DefaultCellStyle = DataGridViewCellStyle17
        Me.dgvModification.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvModification.Location = New System.Drawing.Point(0, 0)
        Me.dgvModification.Name = "dgvModification"
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle18.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle18.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle18.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle18.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle18.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvModification.RowHeadersDefaultCellStyle = DataGridViewCellStyle18
        Me.dgvModification.Size = New System.Drawing.Size(1276, 484)
        Me.dgvModification.TabIndex = 1
        Me.dgvModification.Tag = "Modification"
        Me.dgvModification.TimeFilter = False
        '
        'ToolTip1
        '
        Me.ToolTip1.OwnerDraw = True
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTip1.ToolTipTitle = "IXRADOR Software"
        Me.ToolTip1.UseAnimation = False
        Me.ToolTip1.UseFading = False
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.DataPropertyName = "ID"
        Me.DataGridViewTextBoxColumn6.Frozen = True
        Me.DataGridViewTextBoxColumn6.HeaderText = "ID"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.Visible = False
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.DataPropertyName = "Particular"
        Me.DataGridViewTextBoxColumn7.Frozen = True
        Me.DataGridViewTextBoxColumn7.HeaderText = ""
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        Me.DataGridViewTextBoxColumn7.Width = 150
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.DataPropertyName = "ExpLow"
        Me.DataGridViewTextBoxColumn8.HeaderText = "Exposure Low"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.DataPropertyName = "ExpMedium"
        Me.DataGridViewTextBoxColumn9.HeaderText = "Exposure Medium"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.ReadOnly = True
        Me.DataGridViewTextBoxColumn9.Width = 120
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.DataPropertyName = "ExpHigh"
        Me.DataGridViewTextBoxColumn10.HeaderText = "Exposure High"
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.ReadOnly = True
        Me.DataGridViewTextBoxColumn10.Width = 110
        '
        'frmIndices
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1268, 702)
        Me.Controls.Add(Me.pnlIndices)
        Me.Controls.Add(Me.pnlDB)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmIndices"
        Me.Text = "CALTETRO Scores"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.pnlDB.ResumeLayout(False)
        Me.pnlDB.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.dgvDB_OLD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.dgvDB_New, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.pnlControl.ResumeLayout(False)
        Me.pnlControl.PerformLayout()
        CType(Me.UpDownData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.upDownScores, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlIndices.ResumeLayout(False)
        Me.tabIndices.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        CType(Me.dgvVC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage10.ResumeLayout(False)
        CType(Me.dgvAZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage9.ResumeLayout(False)
        CType(Me.dgvLZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage8.ResumeLayout(False)
        CType(Me.dgvHZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        CType(Me.dgvInf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        CType(Me.dgvModification, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlDB As System.Windows.Forms.Panel
    Friend WithEvents txtDB As System.Windows.Forms.TextBox
    Friend WithEvents pnlIndices As System.Windows.Forms.Panel
    Friend WithEvents pnlControl As System.Windows.Forms.Panel
    Friend WithEvents btnCalculation As System.Windows.Forms.Button
    Friend WithEvents tabIndices As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage10 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage9 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage8 As System.Windows.Forms.TabPage
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents dgvDB_OLD As System.Windows.Forms.DataGridView
    Friend WithEvents ID As DataGridViewTextBoxColumn
    Friend WithEvents Particular As DataGridViewTextBoxColumn
    Friend WithEvents ExposureLow As DataGridViewTextBoxColumn
    Friend WithEvents ExposureMedium As DataGridViewTextBoxColumn
    Friend WithEvents ExposureHigh As DataGridViewTextBoxColumn
    Friend WithEvents Panel1 As Panel
    Friend WithEvents dgvDB_New As DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As DataGridViewTextBoxColumn
    Friend WithEvents Panel2 As Panel
    Friend WithEvents txtOLD As TextBox
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents cmbHazard As System.Windows.Forms.ComboBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnExportWord As System.Windows.Forms.Button
    Friend WithEvents btnSuggestion As System.Windows.Forms.Button
    Friend WithEvents dgvVC As ADGV.AdvancedDataGridView
    Friend WithEvents dgvAZ As ADGV.AdvancedDataGridView
    Friend WithEvents dgvLZ As ADGV.AdvancedDataGridView
    Friend WithEvents dgvHZ As ADGV.AdvancedDataGridView
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnClearFilter As System.Windows.Forms.Button
    Friend WithEvents fldBrowse As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents btnComparison As Button
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents dgvInf As ADGV.AdvancedDataGridView
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents UpDownData As NumericUpDown
    Friend WithEvents upDownScores As NumericUpDown
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents dgvModification As ADGV.AdvancedDataGridView
End Class
