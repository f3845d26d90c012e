<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmUserManagementNew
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
        Me.DGV = New System.Windows.Forms.DataGridView()
        Me.User_NCode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Restriction_NCode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.User_ACode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.User_Name = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ActiveFlag = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Passwords = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.User_Management = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.EntAddNew = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.EntEdit = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.EntDelete = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.EntFind_View = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.EntPrintPreview = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.EntPrint = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Remarks = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Create_User = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Create_Date = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Modify_User = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Modify_Date = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ErrPro = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.TxtName = New System.Windows.Forms.TextBox()
        Me.LblName = New System.Windows.Forms.Label()
        Me.GB = New System.Windows.Forms.GroupBox()
        Me.CmbPrint = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.CmbPrintPreview = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.CmbFindView = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.CmbDelete = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.CmbEdit = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.CmbAddNew = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtRemarks = New System.Windows.Forms.TextBox()
        Me.LblRemarks = New System.Windows.Forms.Label()
        Me.CmbUserManagement = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CmbActiveFlag = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtPW = New System.Windows.Forms.TextBox()
        Me.TxtUserID = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrPro, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB.SuspendLayout()
        Me.SuspendLayout()
        '
        'DGV
        '
        Me.DGV.BackgroundColor = System.Drawing.SystemColors.Control
        Me.DGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.User_NCode, Me.Restriction_NCode, Me.User_ACode, Me.User_Name, Me.ActiveFlag, Me.Passwords, Me.User_Management, Me.EntAddNew, Me.EntEdit, Me.EntDelete, Me.EntFind_View, Me.EntPrintPreview, Me.EntPrint, Me.Remarks, Me.Create_User, Me.Create_Date, Me.Modify_User, Me.Modify_Date})
        Me.DGV.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DGV.Location = New System.Drawing.Point(11, 340)
        Me.DGV.Margin = New System.Windows.Forms.Padding(2)
        Me.DGV.Name = "DGV"
        Me.DGV.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.DGV.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders
        Me.DGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV.Size = New System.Drawing.Size(803, 267)
        Me.DGV.TabIndex = 1
        '
        'User_NCode
        '
        Me.User_NCode.DataPropertyName = "User_NCode"
        Me.User_NCode.HeaderText = "User_NCode"
        Me.User_NCode.Name = "User_NCode"
        Me.User_NCode.Visible = False
        '
        'Restriction_NCode
        '
        Me.Restriction_NCode.DataPropertyName = "Restriction_NCode"
        Me.Restriction_NCode.HeaderText = "Restriction_NCode"
        Me.Restriction_NCode.Name = "Restriction_NCode"
        Me.Restriction_NCode.Visible = False
        '
        'User_ACode
        '
        Me.User_ACode.DataPropertyName = "User_ACode"
        Me.User_ACode.HeaderText = "User ID"
        Me.User_ACode.Name = "User_ACode"
        Me.User_ACode.Width = 65
        '
        'User_Name
        '
        Me.User_Name.DataPropertyName = "User_Name"
        Me.User_Name.HeaderText = "User Name"
        Me.User_Name.Name = "User_Name"
        Me.User_Name.Width = 125
        '
        'ActiveFlag
        '
        Me.ActiveFlag.DataPropertyName = "ActiveFlag"
        Me.ActiveFlag.HeaderText = "Active Flag"
        Me.ActiveFlag.Name = "ActiveFlag"
        Me.ActiveFlag.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ActiveFlag.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.ActiveFlag.Width = 50
        '
        'Passwords
        '
        Me.Passwords.DataPropertyName = "Passwords"
        Me.Passwords.HeaderText = "Password"
        Me.Passwords.Name = "Passwords"
        Me.Passwords.Visible = False
        '
        'User_Management
        '
        Me.User_Management.DataPropertyName = "User_Management"
        Me.User_Management.HeaderText = "User Management"
        Me.User_Management.Name = "User_Management"
        Me.User_Management.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.User_Management.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.User_Management.Width = 85
        '
        'EntAddNew
        '
        Me.EntAddNew.DataPropertyName = "EntAddNew"
        Me.EntAddNew.HeaderText = "Add New Entry"
        Me.EntAddNew.Name = "EntAddNew"
        Me.EntAddNew.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.EntAddNew.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.EntAddNew.Width = 85
        '
        'EntEdit
        '
        Me.EntEdit.DataPropertyName = "EntEdit"
        Me.EntEdit.HeaderText = "Edit Entry"
        Me.EntEdit.Name = "EntEdit"
        Me.EntEdit.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.EntEdit.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.EntEdit.Width = 50
        '
        'EntDelete
        '
        Me.EntDelete.DataPropertyName = "EntDelete"
        Me.EntDelete.HeaderText = "Delete Entry"
        Me.EntDelete.Name = "EntDelete"
        Me.EntDelete.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.EntDelete.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.EntDelete.Width = 50
        '
        'EntFind_View
        '
        Me.EntFind_View.DataPropertyName = "EntFind_View"
        Me.EntFind_View.HeaderText = "Find & View"
        Me.EntFind_View.Name = "EntFind_View"
        Me.EntFind_View.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.EntFind_View.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.EntFind_View.Width = 70
        '
        'EntPrintPreview
        '
        Me.EntPrintPreview.DataPropertyName = "EntPrintPreview"
        Me.EntPrintPreview.HeaderText = "Print Preview"
        Me.EntPrintPreview.Name = "EntPrintPreview"
        Me.EntPrintPreview.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.EntPrintPreview.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.EntPrintPreview.Width = 50
        '
        'EntPrint
        '
        Me.EntPrint.DataPropertyName = "EntPrint"
        Me.EntPrint.HeaderText = "Print"
        Me.EntPrint.Name = "EntPrint"
        Me.EntPrint.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.EntPrint.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.EntPrint.Width = 40
        '
        'Remarks
        '
        Me.Remarks.DataPropertyName = "Remarks"
        Me.Remarks.HeaderText = "Remarks"
        Me.Remarks.Name = "Remarks"
        Me.Remarks.Width = 150
        '
        'Create_User
        '
        Me.Create_User.DataPropertyName = "Create_User"
        Me.Create_User.HeaderText = "Create User"
        Me.Create_User.Name = "Create_User"
        Me.Create_User.Width = 65
        '
        'Create_Date
        '
        Me.Create_Date.DataPropertyName = "Create_Date"
        Me.Create_Date.HeaderText = "Create Date"
        Me.Create_Date.Name = "Create_Date"
        Me.Create_Date.Width = 65
        '
        'Modify_User
        '
        Me.Modify_User.DataPropertyName = "Modify_User"
        Me.Modify_User.HeaderText = "Modify User"
        Me.Modify_User.Name = "Modify_User"
        Me.Modify_User.Visible = False
        Me.Modify_User.Width = 65
        '
        'Modify_Date
        '
        Me.Modify_Date.DataPropertyName = "Modify_Date"
        Me.Modify_Date.HeaderText = "Modify Date"
        Me.Modify_Date.Name = "Modify_Date"
        Me.Modify_Date.Visible = False
        Me.Modify_Date.Width = 65
        '
        'ErrPro
        '
        Me.ErrPro.ContainerControl = Me
        '
        'TxtName
        '
        Me.TxtName.BackColor = System.Drawing.SystemColors.Control
        Me.TxtName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtName.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtName.Location = New System.Drawing.Point(104, 38)
        Me.TxtName.MaxLength = 40
        Me.TxtName.Name = "TxtName"
        Me.TxtName.Size = New System.Drawing.Size(265, 22)
        Me.TxtName.TabIndex = 0
        '
        'LblName
        '
        Me.LblName.AutoSize = True
        Me.LblName.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblName.Location = New System.Drawing.Point(21, 40)
        Me.LblName.Name = "LblName"
        Me.LblName.Size = New System.Drawing.Size(67, 15)
        Me.LblName.TabIndex = 21
        Me.LblName.Text = "User Name"
        '
        'GB
        '
        Me.GB.Controls.Add(Me.CmbPrint)
        Me.GB.Controls.Add(Me.Label9)
        Me.GB.Controls.Add(Me.CmbPrintPreview)
        Me.GB.Controls.Add(Me.Label10)
        Me.GB.Controls.Add(Me.CmbFindView)
        Me.GB.Controls.Add(Me.Label7)
        Me.GB.Controls.Add(Me.CmbDelete)
        Me.GB.Controls.Add(Me.Label8)
        Me.GB.Controls.Add(Me.CmbEdit)
        Me.GB.Controls.Add(Me.Label6)
        Me.GB.Controls.Add(Me.CmbAddNew)
        Me.GB.Controls.Add(Me.Label5)
        Me.GB.Controls.Add(Me.TxtRemarks)
        Me.GB.Controls.Add(Me.LblRemarks)
        Me.GB.Controls.Add(Me.CmbUserManagement)
        Me.GB.Controls.Add(Me.Label4)
        Me.GB.Controls.Add(Me.CmbActiveFlag)
        Me.GB.Controls.Add(Me.Label3)
        Me.GB.Controls.Add(Me.Label2)
        Me.GB.Controls.Add(Me.TxtPW)
        Me.GB.Controls.Add(Me.TxtUserID)
        Me.GB.Controls.Add(Me.Label1)
        Me.GB.Controls.Add(Me.TxtName)
        Me.GB.Controls.Add(Me.LblName)
        Me.GB.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GB.Location = New System.Drawing.Point(223, 24)
        Me.GB.Name = "GB"
        Me.GB.Size = New System.Drawing.Size(387, 293)
        Me.GB.TabIndex = 12
        Me.GB.TabStop = False
        Me.GB.Text = "User Details"
        '
        'CmbPrint
        '
        Me.CmbPrint.AllowDrop = True
        Me.CmbPrint.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.CmbPrint.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbPrint.BackColor = System.Drawing.SystemColors.Control
        Me.CmbPrint.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbPrint.DropDownWidth = 77
        Me.CmbPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmbPrint.FormattingEnabled = True
        Me.CmbPrint.Items.AddRange(New Object() {" ", "True", "False"})
        Me.CmbPrint.Location = New System.Drawing.Point(293, 194)
        Me.CmbPrint.Name = "CmbPrint"
        Me.CmbPrint.Size = New System.Drawing.Size(77, 27)
        Me.CmbPrint.TabIndex = 10
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(254, 200)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(36, 15)
        Me.Label9.TabIndex = 43
        Me.Label9.Text = "Print"
        '
        'CmbPrintPreview
        '
        Me.CmbPrintPreview.AllowDrop = True
        Me.CmbPrintPreview.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.CmbPrintPreview.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbPrintPreview.BackColor = System.Drawing.SystemColors.Control
        Me.CmbPrintPreview.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbPrintPreview.DropDownWidth = 77
        Me.CmbPrintPreview.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmbPrintPreview.FormattingEnabled = True
        Me.CmbPrintPreview.Items.AddRange(New Object() {" ", "True", "False"})
        Me.CmbPrintPreview.Location = New System.Drawing.Point(105, 194)
        Me.CmbPrintPreview.Name = "CmbPrintPreview"
        Me.CmbPrintPreview.Size = New System.Drawing.Size(77, 27)
        Me.CmbPrintPreview.TabIndex = 9
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(21, 200)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(82, 15)
        Me.Label10.TabIndex = 41
        Me.Label10.Text = "Print Preview"
        '
        'CmbFindView
        '
        Me.CmbFindView.AllowDrop = True
        Me.CmbFindView.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.CmbFindView.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbFindView.BackColor = System.Drawing.SystemColors.Control
        Me.CmbFindView.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbFindView.DropDownWidth = 77
        Me.CmbFindView.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmbFindView.FormattingEnabled = True
        Me.CmbFindView.Items.AddRange(New Object() {" ", "True", "False"})
        Me.CmbFindView.Location = New System.Drawing.Point(293, 161)
        Me.CmbFindView.Name = "CmbFindView"
        Me.CmbFindView.Size = New System.Drawing.Size(77, 27)
        Me.CmbFindView.TabIndex = 8
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(215, 167)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(75, 15)
        Me.Label7.TabIndex = 39
        Me.Label7.Text = "Find && View"
        '
        'CmbDelete
        '
        Me.CmbDelete.AllowDrop = True
        Me.CmbDelete.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.CmbDelete.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbDelete.BackColor = System.Drawing.SystemColors.Control
        Me.CmbDelete.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbDelete.DropDownWidth = 77
        Me.CmbDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmbDelete.FormattingEnabled = True
        Me.CmbDelete.Items.AddRange(New Object() {" ", "True", "False"})
        Me.CmbDelete.Location = New System.Drawing.Point(105, 161)
        Me.CmbDelete.Name = "CmbDelete"
        Me.CmbDelete.Size = New System.Drawing.Size(77, 27)
        Me.CmbDelete.TabIndex = 7
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(21, 167)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(42, 15)
        Me.Label8.TabIndex = 37
        Me.Label8.Text = "Delete"
        '
        'CmbEdit
        '
        Me.CmbEdit.AllowDrop = True
        Me.CmbEdit.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.CmbEdit.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbEdit.BackColor = System.Drawing.SystemColors.Control
        Me.CmbEdit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbEdit.DropDownWidth = 77
        Me.CmbEdit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmbEdit.FormattingEnabled = True
        Me.CmbEdit.Items.AddRange(New Object() {" ", "True", "False"})
        Me.CmbEdit.Location = New System.Drawing.Point(292, 128)
        Me.CmbEdit.Name = "CmbEdit"
        Me.CmbEdit.Size = New System.Drawing.Size(77, 27)
        Me.CmbEdit.TabIndex = 6
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(262, 134)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(28, 15)
        Me.Label6.TabIndex = 35
        Me.Label6.Text = "Edit"
        '
        'CmbAddNew
        '
        Me.CmbAddNew.AllowDrop = True
        Me.CmbAddNew.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.CmbAddNew.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbAddNew.BackColor = System.Drawing.SystemColors.Control
        Me.CmbAddNew.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbAddNew.DropDownWidth = 77
        Me.CmbAddNew.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmbAddNew.FormattingEnabled = True
        Me.CmbAddNew.Items.AddRange(New Object() {" ", "True", "False"})
        Me.CmbAddNew.Location = New System.Drawing.Point(104, 128)
        Me.CmbAddNew.Name = "CmbAddNew"
        Me.CmbAddNew.Size = New System.Drawing.Size(77, 27)
        Me.CmbAddNew.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(21, 134)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(54, 15)
        Me.Label5.TabIndex = 33
        Me.Label5.Text = "Add New"
        '
        'TxtRemarks
        '
        Me.TxtRemarks.BackColor = System.Drawing.SystemColors.Control
        Me.TxtRemarks.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtRemarks.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRemarks.Location = New System.Drawing.Point(105, 227)
        Me.TxtRemarks.MaxLength = 50
        Me.TxtRemarks.Multiline = True
        Me.TxtRemarks.Name = "TxtRemarks"
        Me.TxtRemarks.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtRemarks.Size = New System.Drawing.Size(265, 55)
        Me.TxtRemarks.TabIndex = 11
        '
        'LblRemarks
        '
        Me.LblRemarks.AutoSize = True
        Me.LblRemarks.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRemarks.Location = New System.Drawing.Point(21, 229)
        Me.LblRemarks.Name = "LblRemarks"
        Me.LblRemarks.Size = New System.Drawing.Size(58, 15)
        Me.LblRemarks.TabIndex = 31
        Me.LblRemarks.Text = "Remarks"
        '
        'CmbUserManagement
        '
        Me.CmbUserManagement.AllowDrop = True
        Me.CmbUserManagement.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.CmbUserManagement.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbUserManagement.BackColor = System.Drawing.SystemColors.Control
        Me.CmbUserManagement.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbUserManagement.DropDownWidth = 77
        Me.CmbUserManagement.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmbUserManagement.FormattingEnabled = True
        Me.CmbUserManagement.Items.AddRange(New Object() {" ", "True", "False"})
        Me.CmbUserManagement.Location = New System.Drawing.Point(293, 95)
        Me.CmbUserManagement.Name = "CmbUserManagement"
        Me.CmbUserManagement.Size = New System.Drawing.Size(76, 27)
        Me.CmbUserManagement.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(184, 101)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(106, 15)
        Me.Label4.TabIndex = 29
        Me.Label4.Text = "User Management"
        '
        'CmbActiveFlag
        '
        Me.CmbActiveFlag.AllowDrop = True
        Me.CmbActiveFlag.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.CmbActiveFlag.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbActiveFlag.BackColor = System.Drawing.SystemColors.Control
        Me.CmbActiveFlag.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbActiveFlag.DropDownWidth = 77
        Me.CmbActiveFlag.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmbActiveFlag.FormattingEnabled = True
        Me.CmbActiveFlag.Items.AddRange(New Object() {" ", "True", "False"})
        Me.CmbActiveFlag.Location = New System.Drawing.Point(104, 95)
        Me.CmbActiveFlag.Name = "CmbActiveFlag"
        Me.CmbActiveFlag.Size = New System.Drawing.Size(77, 27)
        Me.CmbActiveFlag.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(21, 101)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(68, 15)
        Me.Label3.TabIndex = 27
        Me.Label3.Text = "Active Flag"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(231, 70)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 15)
        Me.Label2.TabIndex = 25
        Me.Label2.Text = "Password"
        '
        'TxtPW
        '
        Me.TxtPW.BackColor = System.Drawing.SystemColors.Control
        Me.TxtPW.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtPW.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPW.Location = New System.Drawing.Point(293, 66)
        Me.TxtPW.MaxLength = 10
        Me.TxtPW.Name = "TxtPW"
        Me.TxtPW.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TxtPW.Size = New System.Drawing.Size(76, 22)
        Me.TxtPW.TabIndex = 2
        '
        'TxtUserID
        '
        Me.TxtUserID.BackColor = System.Drawing.SystemColors.Control
        Me.TxtUserID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtUserID.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtUserID.Location = New System.Drawing.Point(104, 66)
        Me.TxtUserID.MaxLength = 8
        Me.TxtUserID.Name = "TxtUserID"
        Me.TxtUserID.Size = New System.Drawing.Size(77, 22)
        Me.TxtUserID.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(21, 70)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(49, 15)
        Me.Label1.TabIndex = 23
        Me.Label1.Text = "User ID"
        '
        'FrmUserManagementNew
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(827, 618)
        Me.Controls.Add(Me.GB)
        Me.Controls.Add(Me.DGV)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "FrmUserManagementNew"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "User Management"
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrPro, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB.ResumeLayout(False)
        Me.GB.PerformLayout()
        Me.ResumeLayout(False)

    End Sub


	Friend WithEvents DGV As System.Windows.Forms.DataGridView
	Friend WithEvents ErrPro As System.Windows.Forms.ErrorProvider
    Friend WithEvents TxtName As System.Windows.Forms.TextBox
    Friend WithEvents LblName As System.Windows.Forms.Label
    Friend WithEvents GB As System.Windows.Forms.GroupBox
    Friend WithEvents TxtUserID As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtPW As System.Windows.Forms.TextBox
    Friend WithEvents CmbActiveFlag As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CmbUserManagement As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtRemarks As System.Windows.Forms.TextBox
    Friend WithEvents LblRemarks As System.Windows.Forms.Label
    Friend WithEvents CmbAddNew As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CmbEdit As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CmbFindView As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents CmbDelete As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents CmbPrint As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents CmbPrintPreview As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents User_NCode As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Restriction_NCode As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents User_ACode As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents User_Name As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ActiveFlag As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Passwords As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents User_Management As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents EntAddNew As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents EntEdit As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents EntDelete As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents EntFind_View As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents EntPrintPreview As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents EntPrint As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Remarks As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Create_User As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Create_Date As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Modify_User As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Modify_Date As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
