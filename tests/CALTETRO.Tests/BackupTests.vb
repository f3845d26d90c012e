''' <summary>
''' Drives the File menu's Backup and Restore commands through the main window, and also checks gzip
''' compression and polyline decoding on their own. SetUp clears the Helpers state, rebuilds
''' caltetro.db and starts a timer that presses OK on the visible "Restore" input box, which the
''' Helpers timer does not handle. Folder dialogs take their answers, in turn, from Paths, which is
''' filled just before each menu click. Messages collects every message box text, so each assertion
''' on it depends on what was shown since the last clear. TearDown stops the timer and closes every
''' form so that the next test starts with none open.
''' </summary>
<TestFixture> Public Class BackupTests
    ' Presses OK on FrmMain's InputBox ("Restore"), which offers today's date.
    Private WithEvents InputBoxWatch As New Timer With {.Interval = 50}

    <SetUp> Public Sub SetUp()
        Helpers.Reset()
        FreshDatabase()
        InputBoxWatch.Start()
    End Sub

    <TearDown> Public Sub TearDown()
        InputBoxWatch.Stop()
        CloseAllForms()
    End Sub

    Private Sub InputBoxWatch_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles InputBoxWatch.Tick
        ' The matching forms are copied into a list first, because setting DialogResult closes a
        ' modal form and so changes Application.OpenForms while it is being walked.
        For Each Frm As Form In Application.OpenForms.Cast(Of Form).Where(Function(F) F.Text = "Restore" AndAlso F.Visible).ToList()
            Frm.DialogResult = DialogResult.OK
        Next
    End Sub

    <Test> Public Sub RowsDeletedAfterABackupComeBackOnRestore()
        Dim Folder As String = Path.Combine(Application.StartupPath, "BackupTest")
        If Directory.Exists(Folder) Then Directory.Delete(Folder, True)
        Directory.CreateDirectory(Folder)
        ExecuteQuery("Insert into WMP (Global_ID, dorvomex_id, Observation_Date, snow_depth) values ('AF-1_20240305', 'AF-1', #3/5/2024#, 12.5)")
        ExecuteQuery("Insert into WMP (Global_ID, dorvomex_id, Observation_Date, snow_depth) values ('AF-2_20240306', 'AF-2', #3/6/2024#, 0)")
        Dim Main As FrmMain = LogIn("admin", "admin123")
        ' The Backup command's folder dialog gets this folder.
        Paths.Enqueue(Folder)
        ClickMenu(Main, "&File", "Backup")
        Assert.AreEqual({"Create backup complete successfully"}, Messages)

        ' Both rows are removed after the backup, so the row count afterwards shows what the
        ' restore brought back.
        ExecuteQuery("Delete * from WMP")
        Paths.Enqueue(Folder)
        ClickMenu(Main, "&File", "Restore")
        Dim WMP As DataTable = OpenDataTable("T", "Select Global_ID, Observation_Date, snow_depth from WMP order by ID")
        Assert.AreEqual(2, WMP.Rows.Count, String.Join("|", Messages))
        Assert.AreEqual(New Object() {"AF-1_20240305", #3/5/2024#, 12.5}, WMP.Rows(0).ItemArray)
        ' snow_depth was inserted as the integer 0 but is expected back as the Double 0.0.
        Assert.AreEqual(New Object() {"AF-2_20240306", #3/6/2024#, 0.0}, WMP.Rows(1).ItemArray)

        ' A second restore reads only its own backup: here there is none.
        Messages.Clear()
        ' CreateDirectory returns a DirectoryInfo, and its FullName is what the folder dialog is
        ' given.
        Paths.Enqueue(Directory.CreateDirectory(Path.Combine(Folder, "Empty")).FullName)
        ClickMenu(Main, "&File", "Restore")
        ' Today is joined in by string concatenation, so the expected text uses the current
        ' culture's date format.
        Assert.AreEqual({"No Restore folder on " & Today & " in your " & Path.Combine(Folder, "Empty") & " Folder"}, Messages)
        ' The failed restore must leave the two restored rows in place.
        Assert.AreEqual(2, OpenDataTable("T", "Select * from WMP").Rows.Count)
    End Sub

    <Test> Public Sub CompressingOverALargerFileGivesAWholeArchive()
        Dim Folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "caltetro-gzip")).FullName
        File.WriteAllText(Path.Combine(Folder, "a.txt"), "abc")
        ' The target already holds 1000 bytes, longer than the compressed output. If CompressFile
        ' did not truncate it, "x" bytes would remain at the end, and the last four bytes would
        ' not be the size.
        File.WriteAllText(Path.Combine(Folder, "a.gz"), New String("x"c, 1000))
        Backup_Restore.CompressFile(Path.Combine(Folder, "a.txt"), Path.Combine(Folder, "a.gz"))
        ' The gzip trailer ends with the original size.
        Dim Gz As Byte() = File.ReadAllBytes(Path.Combine(Folder, "a.gz"))
        ' The gzip size field is little-endian, and "abc" is 3 bytes long.
        Assert.AreEqual(3, BitConverter.ToInt32(Gz, Gz.Length - 4))
    End Sub

    <Test> Public Sub GooglesEncodedPolylineDecodesToItsPoints()
        Dim Points As List(Of GIS_Ext_Function.LatLng) = GIS_Ext_Function.DecodePolylineTo_List("_p~iF~ps|U_ulLnnqC_mqNvxq`@")
        Assert.AreEqual({38.5, 40.7, 43.252}, Points.Select(Function(P) P.Lat).ToArray())
        ' Latitudes and longitudes are checked as two arrays, in the order the points were
        ' decoded.
        Assert.AreEqual({-120.2, -120.95, -126.453}, Points.Select(Function(P) P.Lon).ToArray())
    End Sub
End Class
