''' <summary>
''' Sidebar form that shows the logged-in user and login time, styles its grid, opens reference
''' PDFs, and passes exit, log-off and database selection to the main window. On every activation it
''' sets its toolbar state field to none and hands it to SetToolBarStatus. Loading disables and
''' blanks three buttons, fills the user and time labels, styles DGV and then calls
''' FillInformationDetails. The buttons that leave or act on the application cast this form's MDI
''' parent or parent form to FrmMain, so the sidebar must be hosted inside FrmMain.
''' </summary>
Public Class FrmSideBar
    Private tlbState As ToolbarState
    Private Sub FrmSideBar_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Reset on each activation, not only the first, so switching back to the sidebar always
        ' sends the none state to the shared toolbar.
        tlbState = ToolbarState.statenone
        SetToolBarStatus(Me, tlbState, "")
    End Sub

    Private Sub FrmSideBar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' These three buttons start disabled and without a caption, so their Click handlers below
        ' cannot fire until something enables them.
        Me.CmdMethodology.Enabled = False
        Me.CmdValidationDoc.Enabled = False
        Me.CmdSelectDatabase.Enabled = False
        Me.CmdMethodology.Text = ""
        Me.CmdValidationDoc.Text = ""
        Me.CmdSelectDatabase.Text = ""
        TxtUserName.Text = "Logged in as : " & User_ACodes
        ' The stamp is today's short date, a dash, then the current time in the long time format.
        TxtLogIn.Text = Today.ToShortDateString() & "-" & Format(TimeOfDay, "Long Time")
        Me.lblVer.Text = "5.12.18"
        Me.LblDate.Text = "18th Dec, 2015"
        ' Only DGV is restyled, and its background takes the system control colour.
        ChangeLayOutFormsMe(DGV, SystemColors.Control)
        Call FillInformationDetails()
    End Sub

    ''' <summary>
    ''' Sets the back colour on any control. Only a DataGridView also gets row, alternating row and
    ''' header styles. Errors are shown in a message box instead of being thrown.
    ''' </summary>
    Private Function ChangeLayOutFormsMe(ByRef Frm As Control, ByRef BColor As System.Drawing.Color) As Boolean
        Try
            Frm.BackColor = BColor
            If TypeOf Frm Is DataGridView Then
                With CType(Frm, DataGridView)
                    Dim AltRows As New DataGridViewCellStyle
                    AltRows.BackColor = Color.FromArgb(212, 208, 200)
                    AltRows.ForeColor = Color.Black
                    AltRows.SelectionBackColor = Color.DarkBlue
                    AltRows.SelectionForeColor = Color.White
                    .AlternatingRowsDefaultCellStyle = AltRows
                    Dim Rows As New DataGridViewCellStyle
                    Rows.BackColor = Color.FromArgb(188, 181, 174)
                    Rows.ForeColor = Color.Black
                    Rows.SelectionBackColor = Color.DarkBlue
                    Rows.SelectionForeColor = Color.White
                    .RowsDefaultCellStyle = Rows
                    Dim ColumnHeaders As New DataGridViewCellStyle
                    ColumnHeaders.Alignment = DataGridViewContentAlignment.MiddleLeft
                    ColumnHeaders.BackColor = Color.FromArgb(212, 208, 200)
                    ColumnHeaders.Font = New Font("Arial", 11, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte), True)
                    ColumnHeaders.ForeColor = Color.Black
                    ColumnHeaders.SelectionBackColor = Color.DarkBlue
                    ColumnHeaders.SelectionForeColor = Color.White
                    ColumnHeaders.WrapMode = DataGridViewTriState.True
                    ' This later assignment replaces the MiddleLeft set above, so headers end up
                    ' centred.
                    ColumnHeaders.Alignment = DataGridViewContentAlignment.MiddleCenter
                    ' Header visual styles must be off, or the themed renderer ignores the header
                    ' colours and font set here.
                    .EnableHeadersVisualStyles = False
                    .ColumnHeadersDefaultCellStyle = ColumnHeaders
                    ' AutoSize works with WrapMode True, so long header text wraps and the header
                    ' row grows taller.
                    .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
                End With
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Function

    Public Function FillInformationDetails() As Boolean
    End Function

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        Timer1.Enabled = True
    End Sub

    Private Sub CmdValidationDoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdValidationDoc.Click
        ' Opens the PDF from the application folder with its default handler. If the file is
        ' missing, Process.Start throws and nothing here catches it.
        System.Diagnostics.Process.Start(Application.StartupPath & "\CALTETRO data validation.pdf")
    End Sub

    Private Sub CmdMethodology_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdMethodology.Click
        System.Diagnostics.Process.Start(Application.StartupPath & "\FOCUS Standardized CALTETRO Mapping Strategy v3.pdf")
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        ' Closing the MDI parent ends the main window. If the sidebar has no FrmMain parent, the
        ' cast or the Close call fails.
        With CType(Me.MdiParent, FrmMain)
            .Close()
        End With
    End Sub

    Private Sub CmdCompany_Details_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Shell("charmap.exe", AppWinStyle.NormalFocus)
    End Sub

    Private Sub CmdLogOff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdLogOff.Click
        ' Log-off is handled entirely by FrmMain.ProcLogOff.
        With CType(Me.ParentForm, FrmMain)
            .ProcLogOff()
        End With
    End Sub

    Private Sub DGV_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV.CellDoubleClick
        FillInformationDetails()
    End Sub

    Private Sub DGV_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV.CellContentClick

    End Sub

    Private Sub DGV_CellDoubleClick1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV.CellDoubleClick

    End Sub

    Private Sub CmdSelectDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSelectDatabase.Click
        If (AppType = AppTypes.Server_Base) Then

        End If
        ' A new selection dialog is created on each click. It is shown modally, owned by FrmMain,
        ' and blocks until it is closed.
        Dim DBSelection As frmDBSelection = New frmDBSelection()
        DBSelection.StartPosition = FormStartPosition.CenterScreen
        DBSelection.ShowDialog(FrmMain)
    End Sub


End Class
