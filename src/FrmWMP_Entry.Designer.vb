<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmWMP_Entry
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ErrPro = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.dgv = New ADGV.AdvancedDataGridView()
        Me.DataGridViewCheckBoxColumn1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn2 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn3 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn4 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn5 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn6 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn7 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn8 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.pnlDataEntry = New System.Windows.Forms.Panel()
        Me.txtRemarksConsultant = New System.Windows.Forms.TextBox()
        Me.numRainfallAmount = New System.Windows.Forms.NumericUpDown()
        Me.TxtRemark_Team = New System.Windows.Forms.TextBox()
        Me.cmbDidRain = New System.Windows.Forms.ComboBox()
        Me.cmbFreezingTopMountain = New System.Windows.Forms.ComboBox()
        Me.numMinTemp = New System.Windows.Forms.NumericUpDown()
        Me.numMaxTemp = New System.Windows.Forms.NumericUpDown()
        Me.numWindSpeed = New System.Windows.Forms.NumericUpDown()
        Me.cmbSnowfallRate = New System.Windows.Forms.ComboBox()
        Me.numSnowFallAmount = New System.Windows.Forms.NumericUpDown()
        Me.cmbDORVOMEX_ID = New System.Windows.Forms.ComboBox()
        Me.lblRemarksConsultant = New System.Windows.Forms.Label()
        Me.lblRemark_Team = New System.Windows.Forms.Label()
        Me.lblMaxTemp = New System.Windows.Forms.Label()
        Me.lblMinTemp = New System.Windows.Forms.Label()
        Me.lblDidRain = New System.Windows.Forms.Label()
        Me.lblFreezingTopMountain = New System.Windows.Forms.Label()
        Me.lblWindSpeed = New System.Windows.Forms.Label()
        Me.lblWindDirection = New System.Windows.Forms.Label()
        Me.lblSnowfallRate = New System.Windows.Forms.Label()
        Me.lblSnowFallAmount = New System.Windows.Forms.Label()
        Me.numSnowDepth = New System.Windows.Forms.NumericUpDown()
        Me.lblSnowDepth = New System.Windows.Forms.Label()
        Me.lblAvalancheOccur = New System.Windows.Forms.Label()
        Me.dtObservationDate = New System.Windows.Forms.DateTimePicker()
        Me.lblRainfallAmount = New System.Windows.Forms.Label()
        Me.cmbAvalancheOccur = New System.Windows.Forms.ComboBox()
        Me.lblObservationDate = New System.Windows.Forms.Label()
        Me.txtWindDirection = New System.Windows.Forms.TextBox()
        Me.lblDORVOMEX_ID = New System.Windows.Forms.Label()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.ErrPro, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.dgv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDataEntry.SuspendLayout()
        CType(Me.numRainfallAmount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numMinTemp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numMaxTemp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numWindSpeed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numSnowFallAmount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numSnowDepth, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ErrPro
        '
        Me.ErrPro.ContainerControl = Me
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.pnlDataEntry)
        Me.SplitContainer1.Panel1MinSize = 300
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.dgv)
        Me.SplitContainer1.Size = New System.Drawing.Size(1268, 989)
        Me.SplitContainer1.SplitterDistance = 300
        Me.SplitContainer1.TabIndex = 13
        '
        'dgv
        '
        Me.dgv.AutoGenerateContextFilters = True
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgv.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgv.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv.DateWithTime = False
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgv.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv.Location = New System.Drawing.Point(0, 0)
        Me.dgv.Name = "dgv"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgv.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgv.Size = New System.Drawing.Size(1268, 685)
        Me.dgv.TabIndex = 16
        Me.dgv.Tag = "WMP"
        Me.dgv.TimeFilter = False
        '
        'DataGridViewCheckBoxColumn1
        '
        Me.DataGridViewCheckBoxColumn1.DataPropertyName = "ActiveFlag"
        Me.DataGridViewCheckBoxColumn1.HeaderText = "Active Flag"
        Me.DataGridViewCheckBoxColumn1.Name = "DataGridViewCheckBoxColumn1"
        Me.DataGridViewCheckBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewCheckBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.DataGridViewCheckBoxColumn1.Width = 50
        '
        'DataGridViewCheckBoxColumn2
        '
        Me.DataGridViewCheckBoxColumn2.DataPropertyName = "User_Management"
        Me.DataGridViewCheckBoxColumn2.HeaderText = "User Management"
        Me.DataGridViewCheckBoxColumn2.Name = "DataGridViewCheckBoxColumn2"
        Me.DataGridViewCheckBoxColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewCheckBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.DataGridViewCheckBoxColumn2.Width = 85
        '
        'DataGridViewCheckBoxColumn3
        '
        Me.DataGridViewCheckBoxColumn3.DataPropertyName = "EntAddNew"
        Me.DataGridViewCheckBoxColumn3.HeaderText = "Add New Entry"
        Me.DataGridViewCheckBoxColumn3.Name = "DataGridViewCheckBoxColumn3"
        Me.DataGridViewCheckBoxColumn3.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewCheckBoxColumn3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.DataGridViewCheckBoxColumn3.Width = 85
        '
        'DataGridViewCheckBoxColumn4
        '
        Me.DataGridViewCheckBoxColumn4.DataPropertyName = "EntEdit"
        Me.DataGridViewCheckBoxColumn4.HeaderText = "Edit Entry"
        Me.DataGridViewCheckBoxColumn4.Name = "DataGridViewCheckBoxColumn4"
        Me.DataGridViewCheckBoxColumn4.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewCheckBoxColumn4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.DataGridViewCheckBoxColumn4.Width = 50
        '
        'DataGridViewCheckBoxColumn5
        '
        Me.DataGridViewCheckBoxColumn5.DataPropertyName = "EntDelete"
        Me.DataGridViewCheckBoxColumn5.HeaderText = "Delete Entry"
        Me.DataGridViewCheckBoxColumn5.Name = "DataGridViewCheckBoxColumn5"
        Me.DataGridViewCheckBoxColumn5.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewCheckBoxColumn5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.DataGridViewCheckBoxColumn5.Width = 50
        '
        'DataGridViewCheckBoxColumn6
        '
        Me.DataGridViewCheckBoxColumn6.DataPropertyName = "EntFind_View"
        Me.DataGridViewCheckBoxColumn6.HeaderText = "Find & View"
        Me.DataGridViewCheckBoxColumn6.Name = "DataGridViewCheckBoxColumn6"
        Me.DataGridViewCheckBoxColumn6.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewCheckBoxColumn6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.DataGridViewCheckBoxColumn6.Width = 70
        '
        'DataGridViewCheckBoxColumn7
        '
        Me.DataGridViewCheckBoxColumn7.DataPropertyName = "EntPrintPreview"
        Me.DataGridViewCheckBoxColumn7.HeaderText = "Print Preview"
        Me.DataGridViewCheckBoxColumn7.Name = "DataGridViewCheckBoxColumn7"
        Me.DataGridViewCheckBoxColumn7.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewCheckBoxColumn7.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.DataGridViewCheckBoxColumn7.Width = 50
        '
        'DataGridViewCheckBoxColumn8
        '
        Me.DataGridViewCheckBoxColumn8.DataPropertyName = "EntPrint"
        Me.DataGridViewCheckBoxColumn8.HeaderText = "Print"
        Me.DataGridViewCheckBoxColumn8.Name = "DataGridViewCheckBoxColumn8"
        Me.DataGridViewCheckBoxColumn8.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewCheckBoxColumn8.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.DataGridViewCheckBoxColumn8.Width = 40
        '
        'pnlDataEntry
        '
        Me.pnlDataEntry.Controls.Add(Me.txtRemarksConsultant)
        Me.pnlDataEntry.Controls.Add(Me.numRainfallAmount)
        Me.pnlDataEntry.Controls.Add(Me.TxtRemark_Team)
        Me.pnlDataEntry.Controls.Add(Me.cmbDidRain)
        Me.pnlDataEntry.Controls.Add(Me.cmbFreezingTopMountain)
        Me.pnlDataEntry.Controls.Add(Me.numMinTemp)
        Me.pnlDataEntry.Controls.Add(Me.numMaxTemp)
        Me.pnlDataEntry.Controls.Add(Me.numWindSpeed)
        Me.pnlDataEntry.Controls.Add(Me.cmbSnowfallRate)
        Me.pnlDataEntry.Controls.Add(Me.numSnowFallAmount)
        Me.pnlDataEntry.Controls.Add(Me.cmbDORVOMEX_ID)
        Me.pnlDataEntry.Controls.Add(Me.lblRemarksConsultant)
        Me.pnlDataEntry.Controls.Add(Me.lblRemark_Team)
        Me.pnlDataEntry.Controls.Add(Me.lblMaxTemp)
        Me.pnlDataEntry.Controls.Add(Me.lblMinTemp)
        Me.pnlDataEntry.Controls.Add(Me.lblDidRain)
        Me.pnlDataEntry.Controls.Add(Me.lblFreezingTopMountain)
        Me.pnlDataEntry.Controls.Add(Me.lblWindSpeed)
        Me.pnlDataEntry.Controls.Add(Me.lblWindDirection)
        Me.pnlDataEntry.Controls.Add(Me.lblSnowfallRate)
        Me.pnlDataEntry.Controls.Add(Me.lblSnowFallAmount)
        Me.pnlDataEntry.Controls.Add(Me.numSnowDepth)
        Me.pnlDataEntry.Controls.Add(Me.lblSnowDepth)
        Me.pnlDataEntry.Controls.Add(Me.lblAvalancheOccur)
        Me.pnlDataEntry.Controls.Add(Me.dtObservationDate)
        Me.pnlDataEntry.Controls.Add(Me.lblRainfallAmount)
        Me.pnlDataEntry.Controls.Add(Me.cmbAvalancheOccur)
        Me.pnlDataEntry.Controls.Add(Me.lblObservationDate)
        Me.pnlDataEntry.Controls.Add(Me.txtWindDirection)
        Me.pnlDataEntry.Controls.Add(Me.lblDORVOMEX_ID)
        Me.pnlDataEntry.Location = New System.Drawing.Point(128, 12)
        Me.pnlDataEntry.Name = "pnlDataEntry"
        Me.pnlDataEntry.Size = New System.Drawing.Size(999, 272)
        Me.pnlDataEntry.TabIndex = 1
        '
        'txtRemarksConsultant
        '
        Me.txtRemarksConsultant.BackColor = System.Drawing.SystemColors.Control
        Me.txtRemarksConsultant.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtRemarksConsultant.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRemarksConsultant.Location = New System.Drawing.Point(670, 158)
        Me.txtRemarksConsultant.MaxLength = 50
        Me.txtRemarksConsultant.Multiline = True
        Me.txtRemarksConsultant.Name = "txtRemarksConsultant"
        Me.txtRemarksConsultant.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtRemarksConsultant.Size = New System.Drawing.Size(314, 87)
        Me.txtRemarksConsultant.TabIndex = 118
        '
        'numRainfallAmount
        '
        Me.numRainfallAmount.Location = New System.Drawing.Point(550, 222)
        Me.numRainfallAmount.DecimalPlaces = 2
        Me.numRainfallAmount.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numRainfallAmount.Name = "numRainfallAmount"
        Me.numRainfallAmount.Size = New System.Drawing.Size(99, 20)
        Me.numRainfallAmount.TabIndex = 116
        '
        'TxtRemark_Team
        '
        Me.TxtRemark_Team.BackColor = System.Drawing.SystemColors.Control
        Me.TxtRemark_Team.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtRemark_Team.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRemark_Team.Location = New System.Drawing.Point(670, 52)
        Me.TxtRemark_Team.MaxLength = 50
        Me.TxtRemark_Team.Multiline = True
        Me.TxtRemark_Team.Name = "TxtRemark_Team"
        Me.TxtRemark_Team.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtRemark_Team.Size = New System.Drawing.Size(314, 83)
        Me.TxtRemark_Team.TabIndex = 117
        '
        'cmbDidRain
        '
        Me.cmbDidRain.AllowDrop = True
        Me.cmbDidRain.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbDidRain.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbDidRain.BackColor = System.Drawing.SystemColors.Control
        Me.cmbDidRain.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDidRain.DropDownWidth = 77
        Me.cmbDidRain.FormattingEnabled = True
        Me.cmbDidRain.Location = New System.Drawing.Point(550, 190)
        Me.cmbDidRain.Name = "cmbDidRain"
        Me.cmbDidRain.Size = New System.Drawing.Size(99, 21)
        Me.cmbDidRain.TabIndex = 115
        '
        'cmbFreezingTopMountain
        '
        Me.cmbFreezingTopMountain.AllowDrop = True
        Me.cmbFreezingTopMountain.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbFreezingTopMountain.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbFreezingTopMountain.BackColor = System.Drawing.SystemColors.Control
        Me.cmbFreezingTopMountain.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFreezingTopMountain.DropDownWidth = 77
        Me.cmbFreezingTopMountain.FormattingEnabled = True
        Me.cmbFreezingTopMountain.Location = New System.Drawing.Point(550, 155)
        Me.cmbFreezingTopMountain.Name = "cmbFreezingTopMountain"
        Me.cmbFreezingTopMountain.Size = New System.Drawing.Size(99, 21)
        Me.cmbFreezingTopMountain.TabIndex = 114
        '
        'numMinTemp
        '
        Me.numMinTemp.Location = New System.Drawing.Point(550, 122)
        Me.numMinTemp.Maximum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.numMinTemp.Minimum = New Decimal(New Integer() {50, 0, 0, -2147483648})
        Me.numMinTemp.DecimalPlaces = 2
        Me.numMinTemp.Name = "numMinTemp"
        Me.numMinTemp.Size = New System.Drawing.Size(99, 20)
        Me.numMinTemp.TabIndex = 113
        '
        'numMaxTemp
        '
        Me.numMaxTemp.Increment = New Decimal(New Integer() {2, 0, 0, 0})
        Me.numMaxTemp.Location = New System.Drawing.Point(550, 89)
        Me.numMaxTemp.Maximum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.numMaxTemp.Minimum = New Decimal(New Integer() {50, 0, 0, -2147483648})
        Me.numMaxTemp.DecimalPlaces = 2
        Me.numMaxTemp.Name = "numMaxTemp"
        Me.numMaxTemp.Size = New System.Drawing.Size(99, 20)
        Me.numMaxTemp.TabIndex = 112
        '
        'numWindSpeed
        '
        Me.numWindSpeed.Location = New System.Drawing.Point(550, 20)
        Me.numWindSpeed.DecimalPlaces = 2
        Me.numWindSpeed.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numWindSpeed.Name = "numWindSpeed"
        Me.numWindSpeed.Size = New System.Drawing.Size(99, 20)
        Me.numWindSpeed.TabIndex = 110
        '
        'cmbSnowfallRate
        '
        Me.cmbSnowfallRate.AllowDrop = True
        Me.cmbSnowfallRate.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbSnowfallRate.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbSnowfallRate.BackColor = System.Drawing.SystemColors.Control
        Me.cmbSnowfallRate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSnowfallRate.DropDownWidth = 77
        Me.cmbSnowfallRate.FormattingEnabled = True
        Me.cmbSnowfallRate.Location = New System.Drawing.Point(257, 224)
        Me.cmbSnowfallRate.Name = "cmbSnowfallRate"
        Me.cmbSnowfallRate.Size = New System.Drawing.Size(100, 21)
        Me.cmbSnowfallRate.TabIndex = 109
        '
        'numSnowFallAmount
        '
        Me.numSnowFallAmount.Location = New System.Drawing.Point(257, 184)
        Me.numSnowFallAmount.DecimalPlaces = 2
        Me.numSnowFallAmount.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numSnowFallAmount.Name = "numSnowFallAmount"
        Me.numSnowFallAmount.Size = New System.Drawing.Size(100, 20)
        Me.numSnowFallAmount.TabIndex = 108
        '
        'cmbDORVOMEX_ID
        '
        Me.cmbDORVOMEX_ID.AllowDrop = True
        Me.cmbDORVOMEX_ID.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbDORVOMEX_ID.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbDORVOMEX_ID.BackColor = System.Drawing.SystemColors.Control
        Me.cmbDORVOMEX_ID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDORVOMEX_ID.DropDownWidth = 77
        Me.cmbDORVOMEX_ID.FormattingEnabled = True
        Me.cmbDORVOMEX_ID.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbDORVOMEX_ID.Location = New System.Drawing.Point(117, 20)
        Me.cmbDORVOMEX_ID.Name = "cmbDORVOMEX_ID"
        Me.cmbDORVOMEX_ID.Size = New System.Drawing.Size(240, 21)
        Me.cmbDORVOMEX_ID.TabIndex = 104
        '
        'lblRemarksConsultant
        '
        Me.lblRemarksConsultant.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblRemarksConsultant.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRemarksConsultant.Location = New System.Drawing.Point(670, 138)
        Me.lblRemarksConsultant.Name = "lblRemarksConsultant"
        Me.lblRemarksConsultant.Size = New System.Drawing.Size(314, 26)
        Me.lblRemarksConsultant.TabIndex = 133
        Me.lblRemarksConsultant.Text = "Consultant Remarks"
        Me.lblRemarksConsultant.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblRemarksConsultant.UseCompatibleTextRendering = True
        '
        'lblRemark_Team
        '
        Me.lblRemark_Team.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblRemark_Team.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRemark_Team.Location = New System.Drawing.Point(670, 25)
        Me.lblRemark_Team.Name = "lblRemark_Team"
        Me.lblRemark_Team.Size = New System.Drawing.Size(304, 26)
        Me.lblRemark_Team.TabIndex = 132
        Me.lblRemark_Team.Text = "Country Team Remarks"
        Me.lblRemark_Team.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblRemark_Team.UseCompatibleTextRendering = True
        '
        'lblMaxTemp
        '
        Me.lblMaxTemp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblMaxTemp.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMaxTemp.Location = New System.Drawing.Point(390, 84)
        Me.lblMaxTemp.Name = "lblMaxTemp"
        Me.lblMaxTemp.Size = New System.Drawing.Size(154, 26)
        Me.lblMaxTemp.TabIndex = 130
        Me.lblMaxTemp.Text = "24 Hrs Maximum Temp"
        Me.lblMaxTemp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblMaxTemp.UseCompatibleTextRendering = True
        '
        'lblMinTemp
        '
        Me.lblMinTemp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblMinTemp.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMinTemp.Location = New System.Drawing.Point(390, 116)
        Me.lblMinTemp.Name = "lblMinTemp"
        Me.lblMinTemp.Size = New System.Drawing.Size(154, 26)
        Me.lblMinTemp.TabIndex = 129
        Me.lblMinTemp.Text = "24 Hrs Minimum Temp"
        Me.lblMinTemp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblMinTemp.UseCompatibleTextRendering = True
        '
        'lblDidRain
        '
        Me.lblDidRain.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblDidRain.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDidRain.Location = New System.Drawing.Point(390, 193)
        Me.lblDidRain.Name = "lblDidRain"
        Me.lblDidRain.Size = New System.Drawing.Size(154, 26)
        Me.lblDidRain.TabIndex = 131
        Me.lblDidRain.Text = "Did it Rain?"
        Me.lblDidRain.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblDidRain.UseCompatibleTextRendering = True
        '
        'lblFreezingTopMountain
        '
        Me.lblFreezingTopMountain.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblFreezingTopMountain.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFreezingTopMountain.Location = New System.Drawing.Point(390, 148)
        Me.lblFreezingTopMountain.Name = "lblFreezingTopMountain"
        Me.lblFreezingTopMountain.Size = New System.Drawing.Size(154, 40)
        Me.lblFreezingTopMountain.TabIndex = 128
        Me.lblFreezingTopMountain.Text = "Above Freezing at the Top of the Mountain"
        Me.lblFreezingTopMountain.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblFreezingTopMountain.UseCompatibleTextRendering = True
        '
        'lblWindSpeed
        '
        Me.lblWindSpeed.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblWindSpeed.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWindSpeed.Location = New System.Drawing.Point(390, 21)
        Me.lblWindSpeed.Name = "lblWindSpeed"
        Me.lblWindSpeed.Size = New System.Drawing.Size(154, 26)
        Me.lblWindSpeed.TabIndex = 127
        Me.lblWindSpeed.Text = "Wind Speed (m/s)"
        Me.lblWindSpeed.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblWindSpeed.UseCompatibleTextRendering = True
        '
        'lblWindDirection
        '
        Me.lblWindDirection.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblWindDirection.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWindDirection.Location = New System.Drawing.Point(390, 58)
        Me.lblWindDirection.Name = "lblWindDirection"
        Me.lblWindDirection.Size = New System.Drawing.Size(154, 19)
        Me.lblWindDirection.TabIndex = 126
        Me.lblWindDirection.Text = "Wind Direction (Deg)"
        Me.lblWindDirection.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblWindDirection.UseCompatibleTextRendering = True
        '
        'lblSnowfallRate
        '
        Me.lblSnowfallRate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblSnowfallRate.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSnowfallRate.Location = New System.Drawing.Point(16, 217)
        Me.lblSnowfallRate.Name = "lblSnowfallRate"
        Me.lblSnowfallRate.Size = New System.Drawing.Size(207, 32)
        Me.lblSnowfallRate.TabIndex = 125
        Me.lblSnowfallRate.Text = "Is the snowfall Rate Greater than 5cm/hour for 6+ hours"
        Me.lblSnowfallRate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblSnowfallRate.UseCompatibleTextRendering = True
        '
        'lblSnowFallAmount
        '
        Me.lblSnowFallAmount.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblSnowFallAmount.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSnowFallAmount.Location = New System.Drawing.Point(16, 179)
        Me.lblSnowFallAmount.Name = "lblSnowFallAmount"
        Me.lblSnowFallAmount.Size = New System.Drawing.Size(207, 26)
        Me.lblSnowFallAmount.TabIndex = 124
        Me.lblSnowFallAmount.Text = "Snowfall Amount (cm) in 24 Hours"
        Me.lblSnowFallAmount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblSnowFallAmount.UseCompatibleTextRendering = True
        '
        'numSnowDepth
        '
        Me.numSnowDepth.Location = New System.Drawing.Point(257, 146)
        Me.numSnowDepth.DecimalPlaces = 2
        Me.numSnowDepth.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numSnowDepth.Name = "numSnowDepth"
        Me.numSnowDepth.Size = New System.Drawing.Size(100, 20)
        Me.numSnowDepth.TabIndex = 107
        '
        'lblSnowDepth
        '
        Me.lblSnowDepth.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblSnowDepth.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSnowDepth.Location = New System.Drawing.Point(16, 141)
        Me.lblSnowDepth.Name = "lblSnowDepth"
        Me.lblSnowDepth.Size = New System.Drawing.Size(207, 26)
        Me.lblSnowDepth.TabIndex = 123
        Me.lblSnowDepth.Text = "Total Snow Depth on Ground (cm)"
        Me.lblSnowDepth.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblSnowDepth.UseCompatibleTextRendering = True
        '
        'lblAvalancheOccur
        '
        Me.lblAvalancheOccur.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblAvalancheOccur.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAvalancheOccur.Location = New System.Drawing.Point(16, 91)
        Me.lblAvalancheOccur.Name = "lblAvalancheOccur"
        Me.lblAvalancheOccur.Size = New System.Drawing.Size(207, 38)
        Me.lblAvalancheOccur.TabIndex = 122
        Me.lblAvalancheOccur.Text = "Did an Avalanche (any size) Occur in the Last 24 Hours?"
        Me.lblAvalancheOccur.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblAvalancheOccur.UseCompatibleTextRendering = True
        '
        'dtObservationDate
        '
        Me.dtObservationDate.CustomFormat = "ddMMMMyyyy"
        Me.dtObservationDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtObservationDate.Location = New System.Drawing.Point(180, 56)
        Me.dtObservationDate.MinDate = New Date(2014, 1, 1, 0, 0, 0, 0)
        Me.dtObservationDate.Name = "dtObservationDate"
        Me.dtObservationDate.Size = New System.Drawing.Size(178, 20)
        Me.dtObservationDate.TabIndex = 105
        '
        'lblRainfallAmount
        '
        Me.lblRainfallAmount.AutoSize = True
        Me.lblRainfallAmount.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRainfallAmount.Location = New System.Drawing.Point(390, 225)
        Me.lblRainfallAmount.Name = "lblRainfallAmount"
        Me.lblRainfallAmount.Size = New System.Drawing.Size(144, 15)
        Me.lblRainfallAmount.TabIndex = 121
        Me.lblRainfallAmount.Text = "24 Hour Rainfall Amount"
        Me.lblRainfallAmount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbAvalancheOccur
        '
        Me.cmbAvalancheOccur.AllowDrop = True
        Me.cmbAvalancheOccur.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbAvalancheOccur.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbAvalancheOccur.BackColor = System.Drawing.SystemColors.Control
        Me.cmbAvalancheOccur.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAvalancheOccur.DropDownWidth = 77
        Me.cmbAvalancheOccur.FormattingEnabled = True
        Me.cmbAvalancheOccur.Location = New System.Drawing.Point(257, 101)
        Me.cmbAvalancheOccur.Name = "cmbAvalancheOccur"
        Me.cmbAvalancheOccur.Size = New System.Drawing.Size(100, 21)
        Me.cmbAvalancheOccur.TabIndex = 106
        '
        'lblObservationDate
        '
        Me.lblObservationDate.AutoSize = True
        Me.lblObservationDate.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblObservationDate.Location = New System.Drawing.Point(13, 58)
        Me.lblObservationDate.Name = "lblObservationDate"
        Me.lblObservationDate.Size = New System.Drawing.Size(101, 15)
        Me.lblObservationDate.TabIndex = 120
        Me.lblObservationDate.Text = "Observation Date"
        Me.lblObservationDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtWindDirection
        '
        Me.txtWindDirection.BackColor = System.Drawing.SystemColors.Control
        Me.txtWindDirection.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtWindDirection.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWindDirection.Location = New System.Drawing.Point(550, 58)
        Me.txtWindDirection.MaxLength = 40
        Me.txtWindDirection.Name = "txtWindDirection"
        Me.txtWindDirection.Size = New System.Drawing.Size(99, 22)
        Me.txtWindDirection.TabIndex = 111
        '
        'lblDORVOMEX_ID
        '
        Me.lblDORVOMEX_ID.AutoSize = True
        Me.lblDORVOMEX_ID.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDORVOMEX_ID.Location = New System.Drawing.Point(13, 26)
        Me.lblDORVOMEX_ID.Name = "lblDORVOMEX_ID"
        Me.lblDORVOMEX_ID.Size = New System.Drawing.Size(59, 15)
        Me.lblDORVOMEX_ID.TabIndex = 119
        Me.lblDORVOMEX_ID.Text = "DORVOMEX ID"
        Me.lblDORVOMEX_ID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "User_NCode"
        Me.DataGridViewTextBoxColumn1.HeaderText = "User_NCode"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.Visible = False
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "Restriction_NCode"
        Me.DataGridViewTextBoxColumn2.HeaderText = "Restriction_NCode"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.Visible = False
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.DataPropertyName = "User_ACode"
        Me.DataGridViewTextBoxColumn3.HeaderText = "User ID"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.Width = 65
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.DataPropertyName = "User_Name"
        Me.DataGridViewTextBoxColumn4.HeaderText = "User Name"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.Width = 125
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.DataPropertyName = "Passwords"
        Me.DataGridViewTextBoxColumn5.HeaderText = "Password"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.Visible = False
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.DataPropertyName = "Remarks"
        Me.DataGridViewTextBoxColumn6.HeaderText = "Remarks"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.Width = 150
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.DataPropertyName = "Create_User"
        Me.DataGridViewTextBoxColumn7.HeaderText = "Create User"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.Width = 65
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.DataPropertyName = "Create_Date"
        Me.DataGridViewTextBoxColumn8.HeaderText = "Create Date"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.Width = 65
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.DataPropertyName = "Modify_User"
        Me.DataGridViewTextBoxColumn9.HeaderText = "Modify User"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.Visible = False
        Me.DataGridViewTextBoxColumn9.Width = 65
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.DataPropertyName = "Modify_Date"
        Me.DataGridViewTextBoxColumn10.HeaderText = "Modify Date"
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.Visible = False
        Me.DataGridViewTextBoxColumn10.Width = 65
        '
        'FrmWMP_Entry
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1268, 989)
        Me.Controls.Add(Me.SplitContainer1)
        Me.KeyPreview = True
        Me.Name = "FrmWMP_Entry"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "WMP Data Entry"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.ErrPro, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.dgv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDataEntry.ResumeLayout(False)
        Me.pnlDataEntry.PerformLayout()
        CType(Me.numRainfallAmount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numMinTemp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numMaxTemp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numWindSpeed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numSnowFallAmount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numSnowDepth, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ErrPro As System.Windows.Forms.ErrorProvider
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn1 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn2 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn3 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn4 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn5 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn6 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn7 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn8 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgv As ADGV.AdvancedDataGridView
    Friend WithEvents pnlDataEntry As System.Windows.Forms.Panel
    Friend WithEvents txtRemarksConsultant As System.Windows.Forms.TextBox
    Friend WithEvents numRainfallAmount As System.Windows.Forms.NumericUpDown
    Friend WithEvents TxtRemark_Team As System.Windows.Forms.TextBox
    Friend WithEvents cmbDidRain As System.Windows.Forms.ComboBox
    Friend WithEvents cmbFreezingTopMountain As System.Windows.Forms.ComboBox
    Friend WithEvents numMinTemp As System.Windows.Forms.NumericUpDown
    Friend WithEvents numMaxTemp As System.Windows.Forms.NumericUpDown
    Friend WithEvents numWindSpeed As System.Windows.Forms.NumericUpDown
    Friend WithEvents cmbSnowfallRate As System.Windows.Forms.ComboBox
    Friend WithEvents numSnowFallAmount As System.Windows.Forms.NumericUpDown
    Friend WithEvents cmbDORVOMEX_ID As System.Windows.Forms.ComboBox
    Friend WithEvents lblRemarksConsultant As System.Windows.Forms.Label
    Friend WithEvents lblRemark_Team As System.Windows.Forms.Label
    Friend WithEvents lblMaxTemp As System.Windows.Forms.Label
    Friend WithEvents lblMinTemp As System.Windows.Forms.Label
    Friend WithEvents lblDidRain As System.Windows.Forms.Label
    Friend WithEvents lblFreezingTopMountain As System.Windows.Forms.Label
    Friend WithEvents lblWindSpeed As System.Windows.Forms.Label
    Friend WithEvents lblWindDirection As System.Windows.Forms.Label
    Friend WithEvents lblSnowfallRate As System.Windows.Forms.Label
    Friend WithEvents lblSnowFallAmount As System.Windows.Forms.Label
    Friend WithEvents numSnowDepth As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblSnowDepth As System.Windows.Forms.Label
    Friend WithEvents lblAvalancheOccur As System.Windows.Forms.Label
    Friend WithEvents dtObservationDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblRainfallAmount As System.Windows.Forms.Label
    Friend WithEvents cmbAvalancheOccur As System.Windows.Forms.ComboBox
    Friend WithEvents lblObservationDate As System.Windows.Forms.Label
    Friend WithEvents txtWindDirection As System.Windows.Forms.TextBox
    Friend WithEvents lblDORVOMEX_ID As System.Windows.Forms.Label
End Class
