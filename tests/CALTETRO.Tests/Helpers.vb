Imports System.Reflection

''' <summary>
''' Answers the message boxes that the forms show while a test drives them: it keeps the text of
''' each message box and closes it with the answer that Answer gives. It also makes a fresh
''' caltetro.db beside the program, from the script that the build uses.
''' </summary>
Public Module Helpers
    Public Messages As New List(Of String)
    Public Answer As Func(Of String, DialogResult) = Function(Text) DialogResult.OK
    Private WithEvents Watch As New Timer With {.Interval = 50}

    Public Sub Reset()
        Messages.Clear()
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
            End If
        Next
    End Sub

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
