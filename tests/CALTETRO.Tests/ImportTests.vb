''' <summary>
''' Imports a geodatabase through frmDBSelection and checks what reaches GeoDsetOrg, the saved
''' .caltetro file and the database. Each test begins in a freshly emptied work folder, with a new
''' caltetro.db and the administrator logged in. A test geodatabase is built by a shell script, and
''' Import queues that path and the save path for the file dialogs before pressing the load button.
''' Message box texts land in Messages, and Answer decides the replies to questions. Other tests
''' call StoreDataInGeoDB directly on FileGDB tables, convert objects to rows, and open a protected
''' file with the wrong password.
''' </summary>
<TestFixture> Public Class ImportTests
    ''' <summary>
    ''' Begin deletes and recreates this folder before every test.
    ''' </summary>
    Private Work As String = Path.Combine(Path.GetTempPath(), "caltetro-import")

    <SetUp> Public Sub SetUp()
        Begin(Work)
    End Sub

    <TearDown> Public Sub TearDown()
        CloseAllForms()
    End Sub

    <Test> Public Sub ImportingTheTestGeodatabaseSavesAFileThatOpensBack()
        ' Import's last argument sets IsLatLongRequired, which, when true, is expected to give
        ' settlement its LatY and LongX columns.
        Dim File As String = Import(Work, "", True)
        Assert.AreEqual("CALTETRO data file has been stored at desired location. Now, kindly validate the data in the next step.", Messages.Last())
        Dim Settlement As DataTable = GeoDsetOrg.Tables("settlement")
        Assert.AreEqual(3, Settlement.Rows.Count)
        ' Rows.Find needs a primary key on settlement. The coordinates are compared within
        ' 0.000001.
        Assert.AreEqual(27.1, Settlement.Rows.Find(110101)("LatY"), 0.000001)
        Assert.AreEqual(85.1, Settlement.Rows.Find(110101)("LongX"), 0.000001)
        Assert.AreEqual(1, Settlement.Rows.Find(110101)("Village_Priority_Rank"))
        Assert.AreEqual(2, GeoDsetOrg.Tables("activity_zone").Rows.Count)
        Assert.AreEqual(4, GeoDsetOrg.Tables("living_zone").Rows.Count)
        Assert.AreEqual(3, GeoDsetOrg.Tables("Dashboard").Rows.Count)
        Assert.AreEqual(3, GeoDsetOrg.Tables("Analysis").Rows.Count)
        ' The value is kept so it can be compared after the file is reopened and after a login.
        Dim Risk As Object = Settlement.Rows.Find(110101)("mhz_Risk")

        ' The data set is replaced, so anything found after the reopen must have come from the
        ' file.
        GeoDsetOrg = New DataSet
        Paths.Enqueue(File)
        Dim Frm As New frmDBSelection
        Frm.Show()
        ' rbOLD_DB opens a saved .caltetro file, and the open dialog is answered with the path
        ' queued above.
        Frm.rbOLD_DB.Checked = True
        Frm.btnLoadDB.PerformClick()
        Assert.AreEqual(3, GeoDsetOrg.Tables("settlement").Rows.Count)
        Assert.AreEqual(Risk, GeoDsetOrg.Tables("settlement").Select("dorvomex_id=110101")(0)("mhz_Risk"))
        Assert.AreEqual(4, GeoDsetOrg.Tables("living_zone").Rows.Count)
        Assert.AreEqual(3, GeoDsetOrg.Tables("Analysis").Rows.Count)
        ' These columns and messages are the reference for the later open at login.
        Dim Columns As String() = IndicesColumns()

        ' Given on the command line, as FrmReg takes it, the file opens at the next login.
        Application.OpenForms.OfType(Of FrmMain).Single().ProcLogOff()
        GeoDsetOrg = New DataSet
        DirecFileOpenMode = True
        DirectOpenFilePath = File
        ' As in a new run, which has not loaded frmDBSelection.
        VisibleAllColumns = False
        ' With DirecFileOpenMode set, this login is expected to open DirectOpenFilePath itself.
        LogIn("admin", "admin123")
        Assert.AreEqual(Columns, IndicesColumns())
        Assert.AreEqual(Risk, GeoDsetOrg.Tables("settlement").Select("dorvomex_id=110101")(0)("mhz_Risk"))
        ' GeoDsetPath must point at the opened file.
        Assert.AreEqual(File, GeoDsetPath)
    End Sub

    ''' <summary>The columns of each grid of Data > Indices and the messages it shows; it is then closed.</summary>
    Private Function IndicesColumns() As String()
        ' Cleared so that only the messages shown by the Indices form are returned.
        Messages.Clear()
        Dim Main As FrmMain = Application.OpenForms.OfType(Of FrmMain).Single()
        ClickMenu(Main, "&Data", "Indices")
        Dim Frm As frmIndices = Main.MdiChildren.OfType(Of frmIndices).Single()
        ' Grid columns are named "grid.column" and then the messages are appended, so a change in
        ' either one makes the two results differ.
        IndicesColumns = {Frm.dgvVC, Frm.dgvAZ, Frm.dgvLZ, Frm.dgvInf}.SelectMany(Function(G) G.Columns.Cast(Of DataGridViewColumn).Select(Function(C) G.Name & "." & C.Name)).Concat(Messages).ToArray()
        ' Closing the form lets the next call find exactly one frmIndices.
        Frm.Close()
    End Function

    <Test> Public Sub MissingExposureTablesAreOfferedForCalculation()
        ' Yes accepts the offers to calculate the missing physical exposure, and every other
        ' message box gets OK.
        Answer = Function(Text) If(Text.StartsWith("Physical exposure"), DialogResult.Yes, DialogResult.OK)
        Import(Work, "--no-exposure", False)
        Assert.IsTrue(Messages(0).StartsWith("Physical exposure of activity zone has not calculated"))
        Assert.IsTrue(Messages(1).StartsWith("Physical exposure of Infrastructure has not calculated"))
        ' Importing with LatLong false must leave settlement without a LatY column.
        Assert.IsFalse(GeoDsetOrg.Tables("settlement").Columns.Contains("LatY"))
        Assert.IsTrue(Messages.Last().StartsWith("CALTETRO data file has been stored"), String.Join(vbLf, Messages))
        ' The hazard zones are kept beside the exposure made of them.
        Assert.AreEqual(4, GeoDsetOrg.Tables("Hazard_Zones").Rows.Count)
    End Sub

    <Test> Public Sub AGeodatabaseWithoutAnyC3HazardIsScored()
        Import(Work, "--eqk-only", True)
        Assert.IsTrue(Messages.Last().StartsWith("CALTETRO data file has been stored"), String.Join(vbLf, Messages))
        Assert.AreEqual(3, GeoDsetOrg.Tables("settlement").Rows.Count)
    End Sub

    <Test> Public Sub ACancelledFolderDialogImportsNothing()
        ' The folder that the dialog offers holds a geodatabase.
        Dim Folder As String = Path.Combine(Application.StartupPath, "..", "..", "Database")
        Directory.CreateDirectory(Folder)
        Directory.Move(MakeGdb(Folder), Path.Combine(Folder, "CALTETRO_July15_FI.gdb"))
        Try
            Dim Frm As New frmDBSelection
            Frm.Show()
            Frm.rbGeoDB.Checked = True
            Frm.btnLoadDB.PerformClick()
        Finally
            ' The folder is removed even if the import throws.
            Directory.Delete(Folder, True)
        End Try
        ' Messages are joined into the failure text so a failing run shows what was said.
        Assert.AreEqual(0, OpenDataTable("T", "Select * from settlement").Rows.Count, String.Join(vbLf, Messages))
    End Sub

    <Test> Public Sub AStoreThatFailsKeepsTheRows()
        Dim T As Esri.FileGDB.Table = Esri.FileGDB.Geodatabase.Open(MakeGdb(Work)).OpenTable("\\hazard_zone")
        Dim DT As New DataTable
        ' Judging by the next test, where column "wt_" is stored into field "wt", this column
        ' names a field that hazard_zone lacks, so the store should fail.
        DT.Columns.Add("no_field_")
        DT.Rows.Add("x")
        Assert.IsFalse(StoreDataInGeoDB(T, DT, "hzd_type='lds'"))
        ' The rows selected by the filter must still be there after the failed store.
        Assert.AreEqual(1, T.Search("*", "hzd_type='lds'", Esri.FileGDB.RowInstance.RowInstanceRecycling).Count)
    End Sub

    <Test> Public Sub AStoreKeepsTheFractionOfAFloatField()
        File.WriteAllText(Path.Combine(Work, "w.csv"), "id,wt" & vbLf & "1,1")
        ' The .csvt file makes ogr2ogr create wt as a 32-bit float field instead of an integer.
        File.WriteAllText(Path.Combine(Work, "w.csvt"), "Integer,Real(Float32)")
        Process.Start(New ProcessStartInfo("ogr2ogr", "-f OpenFileGDB w.gdb w.csv") With {.WorkingDirectory = Work, .UseShellExecute = False}).WaitForExit()
        Dim T As Esri.FileGDB.Table = Esri.FileGDB.Geodatabase.Open(Path.Combine(Work, "w.gdb")).OpenTable("w")
        Dim DT As New DataTable
        DT.Columns.Add("wt_", GetType(Single)).Table.Rows.Add(2.5F)
        Assert.IsTrue(StoreDataInGeoDB(T, DT, ""))
        ' 2.5 comes back unrounded, which an integer conversion would have changed.
        Assert.AreEqual(2.5F, T.Search("*", "", Esri.FileGDB.RowInstance.RowInstanceRecycling).Single()("wt"))
    End Sub

    <Test> Public Sub ConvertToDataTableCopiesEachObjectIntoOneRow()
        Dim DT As New DataTable
        DT.Columns.Add("Name")
        ' Each anonymous object's Name property fills the Name column of its own row, in list
        ' order.
        frmDBSelection.ConvertToDataTable({New With {.Name = "a"}, New With {.Name = "b"}}.ToList(), DT)
        Assert.AreEqual({"a", "b"}, DT.Rows.Cast(Of DataRow).Select(Function(R) R("Name")).ToArray())
    End Sub

    <Test> Public Sub AServerBaseImportTakesTheDomainsAndAddsMissingColumns()
        ' AppType is global, and the Finally block restores Client_Base so that later tests do not
        ' run as the server build.
        AppType = AppTypes.Server_Base
        Answer = Function(Text) If(Text.EndsWith("Do you want to create?"), DialogResult.Yes, DialogResult.OK)
        Try
            Import(Work, "", True)
        Finally
            AppType = AppTypes.Client_Base
        End Try
        ' The SafeHaven_Master display values taken from the geodatabase are read back in NCode
        ' order.
        Assert.AreEqual({"Yes", "No", "Unknown"}, OpenDataTable("T", "Select Display from SafeHaven_Master order by NCode").Rows.Cast(Of DataRow).Select(Function(R) R(0)).ToArray())
        ' The missing SHAPE column is offered for creation, and the Yes reply adds it.
        Assert.IsTrue(Messages.Contains("The 'SHAPE' field does not exist in settlement source database. Do you want to create?"))
        Assert.IsTrue(OpenDataTable("T", "Select * from settlement").Columns.Contains("SHAPE"))
        Assert.IsTrue(Messages.Last().StartsWith("CALTETRO data file has been stored"))
    End Sub

    <Test> Public Sub AWrongPasswordDoesNotOpenTheFile()
        Dim File As String = Path.Combine(Work, "x.caltetro")
        Dim DSet As New DataSet
        DSet.Tables.Add("tDT").Columns.Add("OrgData")
        DsetProtect.Save_XML_File(File, DSet, "", CALTETRO_File_Password)
        Assert.AreEqual(1, DsetProtect.Open_XML_File(File, CALTETRO_File_Password).Tables.Count)
        ' Any exception passes here, since Assert.Catch does not check its type.
        Assert.Catch(Sub() DsetProtect.Open_XML_File(File, "CALTETRO_2015"))
    End Sub
End Class
