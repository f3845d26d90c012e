''' <summary>
''' The program-wide state of the logged-in session and the helpers that set the main window's
''' toolbar and status bar for the active form.
''' </summary>
Module modMain
    ''' <summary>
    ''' Holds User_Master after login, and the rights rows read by FrmMain and SetToolBarStatus come
    ''' from here.
    ''' </summary>
    Public MDset As New DataSet
    Public User_ACodes As String
    ''' <summary>
    ''' Numeric, so it goes unquoted into the User_NCode filter.
    ''' </summary>
    Public User_NCodes As Long
    Public ProjectPath As String = Application.StartupPath & "\"
    Public IsLatLongRequired As Boolean
    Public DirecFileOpenMode As Boolean
    Public DirectOpenFilePath As String
    ' The table of the form that set the toolbar last, which FrmSearchGeneral searches.
    Public SearchTableName As String

    Public Enum AppTypes
        Client_Base
        Server_Base
    End Enum
    ''' <summary>
    ''' Parsed once from the AppType setting, which must name a member exactly, such as
    ''' "Server_Base"; otherwise Enum.Parse throws.
    ''' </summary>
    Public AppType As AppTypes = [Enum].Parse(GetType(AppTypes), My.Settings.AppType)

    ' StateFind is 0: the idle state that a form starts in and returns to after Cancel.
    Public Enum ToolbarState
        StateFind
        StateAdd
        Stateedit
        StateView
        StateNavigate
        statenone
    End Enum

    ''' <summary>
    ''' Does nothing for a form outside FrmMain. Add and edit allow Save and Cancel, while view and
    ''' navigate allow Edit, Delete, Cancel and the four move buttons. Each right from the user's
    ''' row can only turn a button off; for example, StateView with EntEdit false leaves Edit off
    ''' while First to Last stay on.
    ''' </summary>
    Public Sub SetToolBarStatus(ByVal Frm As Form, ByVal State As ToolbarState, Optional ByVal TableName As String = "")
        Dim Main As FrmMain = TryCast(Frm.MdiParent, FrmMain)
        If Main Is Nothing Then Exit Sub
        ' An empty TableName keeps the table set by the previous form.
        If TableName <> "" Then SearchTableName = TableName
        Dim Rights As DataRow = MDset.Tables("User_Master").Select("User_NCode=" & User_NCodes)(0)
        Dim Editing As Boolean = State = ToolbarState.StateAdd Or State = ToolbarState.Stateedit
        Dim Viewing As Boolean = State = ToolbarState.StateView Or State = ToolbarState.StateNavigate
        Main.TS.Visible = State <> ToolbarState.statenone
        With Main.TS.Items
            .Item("AddNew").Enabled = Not Editing And CBool(Rights("EntAddNew"))
            .Item("Edit").Enabled = Viewing And CBool(Rights("EntEdit"))
            .Item("Delete").Enabled = Viewing And CBool(Rights("EntDelete"))
            .Item("Save").Enabled = Editing
            .Item("Cancel").Enabled = Editing Or Viewing
            .Item("Find").Enabled = Not Editing And CBool(Rights("EntFind_View"))
            .Item("Navigate").Enabled = Not Editing And CBool(Rights("EntFind_View"))
            .Item("First").Enabled = Viewing
            .Item("Previous").Enabled = Viewing
            .Item("Next").Enabled = Viewing
            .Item("Last").Enabled = Viewing
            .Item("Print").Enabled = Not Editing And CBool(Rights("EntPrint"))
            .Item("Close").Enabled = Not Editing
        End With
    End Sub

    Public Sub SetStatusMessage(ByVal Msg As String, ByVal Frm As Form)
        Dim Main As FrmMain = TryCast(Frm.MdiParent, FrmMain)
        ' The status bar needs an item named "status".
        If Main IsNot Nothing Then Main.StatusStrip.Items("status").Text = Msg
    End Sub

    Public Sub ChangeLayOutForms(ByVal Frm As Form, ByVal BColor As Color)
        Frm.BackColor = BColor
    End Sub

    Public Sub SetDGVView(ByVal DGV As DataGridView)
        ' Makes the grid view-only: no edits, no added or deleted rows, and whole-row selection.
        DGV.ReadOnly = True
        DGV.AllowUserToAddRows = False
        DGV.AllowUserToDeleteRows = False
        DGV.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DGV.AlternatingRowsDefaultCellStyle.BackColor = Color.FromArgb(212, 208, 200)
    End Sub
End Module
