Imports System.Reflection

''' <summary>
''' Answers the message boxes that the forms show while a test drives them: it keeps the text of
''' each message box and closes it with the answer that Answer gives. It also makes a fresh
''' caltetro.db beside the program, from the script that the build uses.
''' </summary>
Public Module Helpers
    Public Messages As New List(Of String)
    Public Answer As Func(Of String, DialogResult) = Function(Text) DialogResult.OK
    ' The paths that the next file and folder dialogs return, in turn; when none is left they are cancelled.
    Public Paths As New Queue(Of String)
    ' What the next Search dialog (FrmSearchGeneral) is given to do; it is used once.
    Public Searching As Action(Of FrmSearchGeneral)
    Private WithEvents Watch As New Timer With {.Interval = 50}

    Public Sub Reset()
        Messages.Clear()
        Paths.Clear()
        Searching = Nothing
        Answer = Function(Text) DialogResult.OK
        ' FrmReg takes the first command-line argument as a file to open; here it is the runner's.
        DirecFileOpenMode = False
        Watch.Start()
    End Sub

    Public Sub FreshDatabase()
        File.Delete(Path.Combine(Application.StartupPath, "caltetro.db"))
        Dim Info As New ProcessStartInfo("sh", "-c ""sqlite3 caltetro.db < caltetro.sql""") With {.WorkingDirectory = Application.StartupPath, .UseShellExecute = False}
        Process.Start(Info).WaitForExit()
        GenerateConStr(Path.Combine(Application.StartupPath, "caltetro.db"), "Access")
    End Sub

    Private Sub Watch_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Watch.Tick
        For Each Frm As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Frm.GetType().Name = "MessageBoxForm" AndAlso Frm.Visible Then
                Dim Text As String = Frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Frm)
                Messages.Add(Text)
                Frm.DialogResult = Answer(Text)
            ElseIf TypeOf Frm Is FrmSearchGeneral AndAlso Frm.Visible AndAlso Searching IsNot Nothing Then
                Dim Act As Action(Of FrmSearchGeneral) = Searching
                Searching = Nothing
                Act(Frm)
            ElseIf Frm.GetType().Name = "DialogForm" AndAlso Frm.Visible Then
                Dim Dialog As Object = Frm.GetType().GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Frm)
                If Paths.Count = 0 Then
                    Frm.DialogResult = DialogResult.Cancel
                ElseIf TypeOf Dialog Is FileDialog Then
                    CType(GetType(FileDialog).GetField("fileNameComboBox", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Dialog), ComboBox).Text = Paths.Dequeue()
                    CType(GetType(FileDialog).GetField("openSaveButton", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Dialog), Button).PerformClick()
                Else
                    GetType(FolderBrowserDialog).GetField("selectedPath", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(Dialog, Paths.Dequeue())
                    Frm.DialogResult = DialogResult.OK
                End If
            End If
        Next
    End Sub

    ''' <summary>A fresh database, an empty work folder and the administrator logged in.</summary>
    Public Function Begin(ByVal Work As String) As FrmMain
        Reset()
        FreshDatabase()
        If Directory.Exists(Work) Then Directory.Delete(Work, True)
        Directory.CreateDirectory(Work)
        Return LogIn("admin", "admin123")
    End Function

    ''' <summary>Makes the test geodatabase from the text files under Data, in the folder given.</summary>
    Public Function MakeGdb(ByVal Folder As String, Optional ByVal Options As String = "") As String
        Dim Gdb As String = Path.Combine(Folder, "test.gdb")
        Process.Start(New ProcessStartInfo("sh", "Data/make_gdb.sh """ & Gdb & """ " & Options) With {.WorkingDirectory = Application.StartupPath, .UseShellExecute = False, .RedirectStandardError = True}).WaitForExit()
        Return Gdb
    End Function

    ''' <summary>Imports the test geodatabase through frmDBSelection and saves it as a .caltetro file.</summary>
    Public Function Import(ByVal Folder As String, ByVal Options As String, ByVal LatLong As Boolean) As String
        Paths.Enqueue(MakeGdb(Folder, Options))
        Paths.Enqueue(Path.Combine(Folder, "test.caltetro"))
        IsLatLongRequired = LatLong
        Dim Frm As New frmDBSelection
        Frm.Show()
        Frm.rbGeoDB.Checked = True
        Frm.btnLoadDB.PerformClick()
        Return Path.Combine(Folder, "test.caltetro")
    End Function

    ''' <summary>Logs in through FrmLogin, as FrmReg opens it for a registered copy.</summary>
    Public Function LogIn(ByVal UserID As String, ByVal Password As String) As FrmMain
        Dim Frm As New FrmLogin
        Frm.Show()
        Frm.TxtUserID.Text = UserID
        Frm.TxtPassword.Text = Password
        Frm.CmdOK.PerformClick()
        Application.DoEvents()
        Dim Main As FrmMain = Application.OpenForms.OfType(Of FrmMain).FirstOrDefault()
        If Main Is Nothing Then Frm.Close()
        Return Main
    End Function

    ''' <summary>Clicks a menu item of the main window, by its top menu and its text.</summary>
    Public Sub ClickMenu(ByVal Main As FrmMain, ByVal Top As String, ByVal Text As String)
        CType(Main.MenuStrip.Items(Top), ToolStripMenuItem).DropDownItems.Cast(Of ToolStripItem).First(Function(I) I.Text = Text).PerformClick()
        Application.DoEvents()
    End Sub

    Public Sub CloseAllForms()
        For Each Frm As Form In Application.OpenForms.Cast(Of Form).ToList()
            Frm.Close()
        Next
    End Sub
End Module
