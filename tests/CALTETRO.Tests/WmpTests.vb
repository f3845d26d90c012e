Imports DocumentFormat.OpenXml.Packaging
Imports DocumentFormat.OpenXml.Spreadsheet

<TestFixture> Public Class WmpTests
    ''' <summary>
    ''' Holds the working folder from SetUp, so TearDown can restore it after a test moves it with
    ''' NewFolder.
    ''' </summary>
    Private Home As String
    ''' <summary>
    ''' Every folder made by NewFolder is listed here for removal in TearDown.
    ''' </summary>
    Private Folders As New List(Of String)

    <SetUp> Public Sub SetUp()
        Helpers.Reset()
        FreshDatabase()
        ' The central databases WMS and WeatherDB, made from their script as the build makes them.
        Dim Info As New ProcessStartInfo("sh", "-c ""mkdir -p SQLServer && rm -f SQLServer/WMS.db SQLServer/WeatherDB.db && sqlite3 SQLServer/WMS.db < central.sql && sqlite3 SQLServer/WeatherDB.db < central.sql""") With {.WorkingDirectory = Application.StartupPath, .UseShellExecute = False}
        Process.Start(Info).WaitForExit()
        Home = Environment.CurrentDirectory
    End Sub

    <TearDown> Public Sub TearDown()
        CloseAllForms()
        ' The working folder is restored before deleting, because tests set it to one of the
        ' folders being deleted.
        Environment.CurrentDirectory = Home
        ' rm, as Directory.Delete takes the "\" in the service's folder names for separators.
        If Folders.Count > 0 Then Process.Start("rm", "-rf """ & String.Join(""" """, Folders) & """").WaitForExit()
        Folders.Clear()
    End Sub

    Private Function NewFolder() As String
        ' GetRandomFileName gives each test folder a new name under the temp path.
        Folders.Add(Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName)
        Return Folders.Last()
    End Function

    Private Sub AddObservation(ByVal Village As String)
        ' The Global_ID follows the village_yyyyMMdd form the entry form writes. The #12/10/2026#
        ' literal is month first, so it is 10 December 2026, matching 20261210 and OpenExport's
        ' date.
        ExecuteQuery("INSERT INTO WMP (Global_ID, dorvomex_id, Observation_Date, avalanche_occurs, snow_depth) VALUES ('" & Village & "_20261210', '" & Village & "', #12/10/2026#, 'No', 80.5)")
    End Sub

    Private Sub AddFullObservation(ByVal Id As Integer, ByVal Village As String, ByVal Day As Date, ByVal By As String)
        ' Id also serves as snow_depth. The date literal uses yyyy-MM-dd, so it is read the same
        ' whatever the order of day and month.
        ExecuteQuery("INSERT INTO WMP (ID, Global_ID, dorvomex_id, District_Name, Observation_Date, avalanche_occurs, snow_depth, snowfall_amount, is_snowfall_rate_greater, wind_speed, wind_direction, max_temperature, min_temperature, freezing_mountain_top, did_it_rain, rainfall_amount, Entry_By, Entry_Date) VALUES (" & Id & ", '" & Village & "_" & Day.ToString("yyyyMMdd") & "', '" & Village & "', 'District', #" & Day.ToString("yyyy-MM-dd") & "#, 'No', " & Id & ", 0, 'No', 0, 'N', 0, 0, 'No', 'No', 0, '" & By & "', #2026-01-01#)")
    End Sub

    Private Function OpenEntry(ByVal Main As FrmMain) As FrmWMP_Entry
        ClickMenu(Main, "&Weather", "WMP Entry")
        Return Main.MdiChildren.OfType(Of FrmWMP_Entry).Single()
    End Function

    Private Sub DoubleClickRow(ByVal Frm As FrmWMP_Entry, ByVal Row As Integer)
        ' OnCellDoubleClick is protected, so it is invoked through reflection on column 1 of the
        ' given grid row.
        GetType(DataGridView).GetMethod("OnCellDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Frm.dgv, {New DataGridViewCellEventArgs(1, Row)})
    End Sub

    ''' <summary>Adds an entry through the toolbar and saves it, answering Yes to a replace.</summary>
    Private Sub SaveEntry(ByVal Main As FrmMain, ByVal Frm As FrmWMP_Entry, ByVal Village As String, ByVal Day As Date)
        ' AddNew must come before the fields are filled. Numeric fields keep their defaults.
        Main.TS.Items("AddNew").PerformClick()
        Frm.cmbDORVOMEX_ID.SelectedValue = Village
        Frm.dtObservationDate.Value = Day
        Frm.cmbAvalancheOccur.Text = "Yes"
        Frm.cmbSnowfallRate.Text = "No"
        Frm.txtWindDirection.Text = "NW"
        Frm.cmbFreezingTopMountain.Text = "Yes"
        Frm.cmbDidRain.Text = "No"
        ' A prompt saying the entry already exists gets Yes, so the save replaces it.
        Answer = Function(Text) If(Text.Contains("already exist"), DialogResult.Yes, DialogResult.OK)
        Main.TS.Items("Save").PerformClick()
    End Sub

    ''' <summary>Puts a one-sheet workbook in the Afghanistan team folder, starts the service and stops it after its first tick.</summary>
    Private Function RunService(ByVal Rows As Object()()) As frmWMS_Service
        ' The service reads E:\CloudData\... relative to the working folder.
        Environment.CurrentDirectory = NewFolder()
        For Each Country As String In {"1 - Afghanistan", "2 - Pakistan", "3 - Tajikistan"}
            ' On this platform a backslash is not a path separator, so each path is one folder,
            ' named with backslashes, inside the new working folder.
            Directory.CreateDirectory("E:\CloudData\Dropbox\WMP - Data Tracking\" & Country)
        Next
        MakeWorkbook("Teams.xlsx", "Village1", Rows)
        ' The workbook is placed in the Afghanistan team folder only. The other two team folders
        ' stay empty.
        Process.Start(New ProcessStartInfo("cp", "Teams.xlsx ""E:\CloudData\Dropbox\WMP - Data Tracking\1 - Afghanistan/""") With {.UseShellExecute = False}).WaitForExit()

        Dim Main As FrmMain = LogIn("admin", "admin123")
        ClickMenu(Main, "&Weather", "WMS Service")
        RunService = Main.MdiChildren.OfType(Of frmWMS_Service).Single()
        RunService.btnStart.PerformClick()
        Dim Until As Date = Now.AddSeconds(30)
        ' Messages are pumped until the first tick changes lblTime from Label1, or for at most 30
        ' seconds. Stop then ends the service after that one tick.
        While RunService.lblTime.Text = "Label1" AndAlso Now < Until
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        End While
        RunService.btnStop.PerformClick()
    End Function

    Private Function CentralRows(ByVal Db As String) As DataTable
        ' The connection is switched to the central database to read it. It is then switched back
        ' to the local caltetro.db, or later queries in the test would run against the central
        ' one.
        GenerateConStr(Db, "SQL")
        CentralRows = OpenDataTable("WMP", "Select * from WMP order by Global_ID")
        GenerateConStr(Path.Combine(Application.StartupPath, "caltetro.db"), "Access")
    End Function

    Private Function OpenExport(ByVal Main As FrmMain) As FrmWMP_DataExport
        ClickMenu(Main, "&Weather", "WMP Data Export")
        OpenExport = Main.MdiChildren.OfType(Of FrmWMP_DataExport).Single()
        OpenExport.dtObservationDate.Value = #12/10/2026#
    End Function

    ''' <summary>A workbook of one sheet as a country team keeps it: a header row, then the dates as date cells.</summary>
    Private Sub MakeWorkbook(ByVal FileName As String, ByVal Sheet As String, ByVal Rows As Object()())
        Using Doc As SpreadsheetDocument = SpreadsheetDocument.Create(FileName, DocumentFormat.OpenXml.SpreadsheetDocumentType.Workbook)
            Dim Wb As WorkbookPart = Doc.AddWorkbookPart()
            ' Format index 1 uses the built-in date number format 14. Cells with StyleIndex 1 are
            ' therefore read as dates, as a team's sheet has them.
            Wb.AddNewPart(Of WorkbookStylesPart)().Stylesheet = New Stylesheet(New CellFormats(New CellFormat(), New CellFormat With {.NumberFormatId = 14, .ApplyNumberFormat = True}))
            Dim Ws As WorksheetPart = Wb.AddNewPart(Of WorksheetPart)()
            ' Each Object() becomes one row, and XlsCell turns each value into one cell.
            Ws.Worksheet = New Worksheet(New SheetData(Rows.Select(Function(R) New Row(R.Select(Function(V) XlsCell(V))))))
            Wb.Workbook = New Workbook(New Sheets(New Sheet With {.Id = Wb.GetIdOfPart(Ws), .SheetId = 1, .Name = Sheet}))
        End Using
    End Sub

    Private Function XlsCell(ByVal V As Object) As Cell
        ' A date is stored as its OLE Automation serial number, written with the invariant culture
        ' so the decimal point never becomes a comma.
        If TypeOf V Is Date Then Return New Cell(New CellValue(CDate(V).ToOADate().ToString(Globalization.CultureInfo.InvariantCulture))) With {.StyleIndex = 1}
        If TypeOf V Is Double Then Return New Cell(New CellValue(CDbl(V).ToString(Globalization.CultureInfo.InvariantCulture))) With {.DataType = CellValues.Number}
        ' Anything that is neither a Date nor a Double is written as inline text. That is how the
        ' bad value "deep" reaches the sheet.
        Return New Cell(New InlineString(New Text(V))) With {.DataType = CellValues.InlineString}
    End Function

    <Test> Public Sub AnEntryIsSavedAndReadBack()
        ' A row for another village already exists today. The search must therefore return only
        ' the one saved below.
        ExecuteQuery("INSERT INTO WMP (Global_ID, dorvomex_id, Observation_Date) VALUES ('AF0101002_1', 'AF0101002', #" & Today.ToString("yyyy-MM-dd") & "#)")
        Dim Main As FrmMain = LogIn("admin", "admin123")
        ClickMenu(Main, "&Weather", "WMP Entry")
        Dim Frm As FrmWMP_Entry = Main.MdiChildren.OfType(Of FrmWMP_Entry).Single()
        Main.TS.Items("AddNew").PerformClick()
        Frm.cmbDORVOMEX_ID.SelectedValue = "AF0101001"
        Frm.dtObservationDate.Value = Today
        Frm.cmbAvalancheOccur.Text = "Yes"
        Frm.numSnowDepth.Value = 150.5D
        Frm.cmbSnowfallRate.Text = "No"
        Frm.numWindSpeed.Value = 3.5D
        Frm.txtWindDirection.Text = "NW"
        Frm.numMinTemp.Value = -12.5D
        Frm.cmbFreezingTopMountain.Text = "Yes"
        Frm.cmbDidRain.Text = "No"
        Main.TS.Items("Save").PerformClick()
        Assert.AreEqual({"Saved Successfully"}, Messages)
        Main.TS.Items("Close").PerformClick()

        ClickMenu(Main, "&Weather", "WMP Entry")
        Frm = Main.MdiChildren.OfType(Of FrmWMP_Entry).Single()
        Dim Found As Integer
        Searching = Sub(S)
                        S.CmbSearchBy.Text = "dorvomex_id"
                        S.TxtValue.Text = "AF0101001"
                        S.CmdSearch.PerformClick()
                        Found = S.DGV.Rows.Count
                        S.CmdOK.PerformClick()
                    End Sub
        Main.TS.Items("Find").PerformClick()
        Assert.AreEqual(1, Found)
        ' Finding the row must load every saved field back into the form, decimals included.
        Assert.AreEqual("AF0101001", Frm.cmbDORVOMEX_ID.SelectedValue)
        Assert.AreEqual(Today, Frm.dtObservationDate.Value.Date)
        Assert.AreEqual("Yes", Frm.cmbAvalancheOccur.Text)
        Assert.AreEqual(150.5D, Frm.numSnowDepth.Value)
        Assert.AreEqual(3.5D, Frm.numWindSpeed.Value)
        Assert.AreEqual(-12.5D, Frm.numMinTemp.Value)
        Assert.AreEqual("AF0101001_" & Today.ToString("yyyyMMdd"), OpenDataTable("T", "Select * from WMP where dorvomex_id='AF0101001'").Rows(0)("Global_ID"))
    End Sub

    <Test> Public Sub TheServiceImportsAWorkbookFromItsFolderAndUploadsIt()
        Dim Frm As frmWMS_Service = RunService({
            New Object() {"Date", "Avalanche", "Snowfall", "Snow depth", "Snowfall rate", "Wind speed", "Wind direction", "Max temp", "Min temp", "Freezing top", "Rain", "Rainfall"},
            New Object() {Today.AddDays(-2), "No", 5.0, 120.5, "No", 3.5, "NW", 2.0, -8.5, "Yes", "No", 0.0},
            New Object() {Today.AddDays(-1), "Yes", 10.0, 130.0, "Yes", 4.0, "N", 1.0, -10.0, "Yes", "Yes", 2.5}})
        ' No message may be shown, and the import timer must be stopped after Stop.
        Assert.IsEmpty(Messages)
        Assert.IsFalse(Frm.TimerImport.Enabled)

        Dim Rows As DataTable = OpenDataTable("T", "Select * from WMP order by Observation_Date")
        Assert.AreEqual(2, Rows.Rows.Count)
        Assert.AreEqual("AF0101001_" & Today.AddDays(-2).ToString("yyyyMMdd"), Rows.Rows(0)("Global_ID"))
        ' The workbook has no district column, so District One must come from the village's own
        ' data.
        Assert.AreEqual("District One", Rows.Rows(0)("District_Name"))
        Assert.AreEqual(120.5, Rows.Rows(0)("snow_depth"))
        Assert.AreEqual(2.5, Rows.Rows(1)("rainfall_amount"))
        Assert.AreEqual("IMPORTUSER", Rows.Rows(1)("Entry_By"))
        ' Both imported rows must also be uploaded to the central WeatherDB.
        Assert.AreEqual(2, CentralRows("WeatherDB").Rows.Count)
        Frm.btnClose.PerformClick()
        Assert.IsEmpty(Application.OpenForms.OfType(Of frmWMS_Service))
    End Sub

    <Test> Public Sub AWorkbookWithABadCellIsReportedAndNothingOfItIsSaved()
        RunService({
            New Object() {"Date", "Avalanche", "Snowfall", "Snow depth", "Snowfall rate", "Wind speed", "Wind direction", "Max temp", "Min temp", "Freezing top", "Rain", "Rainfall"},
            New Object() {Today.AddDays(-2), "No", 5.0, 120.5, "No", 3.5, "NW", 2.0, -8.5, "Yes", "No", 0.0},
            New Object() {Today.AddDays(-1), "Yes", 10.0, "deep", "Yes", 4.0, "N", 1.0, -10.0, "Yes", "Yes", 2.5}})
        ' The bad cell is reported in exactly one message. The valid first row is not saved
        ' either, so the whole workbook is refused.
        StringAssert.Contains("deep", Messages.Single())
        Assert.AreEqual(0, OpenDataTable("T", "Select * from WMP").Rows.Count)
    End Sub

    <Test> Public Sub StopPressedDuringATickStopsTheService()
        ' The new empty folder has no team folders, which is what the tick reports.
        Environment.CurrentDirectory = NewFolder()
        Dim Main As FrmMain = LogIn("admin", "admin123")
        ClickMenu(Main, "&Weather", "WMS Service")
        Dim Frm As frmWMS_Service = Main.MdiChildren.OfType(Of frmWMS_Service).Single()
        ' Stop is pressed as the tick begins; the tick then reports the missing team folders.
        AddHandler Frm.lblTime.TextChanged, Sub() Frm.btnStop.PerformClick()
        Frm.btnStart.PerformClick()
        Dim Until As Date = Now.AddSeconds(30)
        While Messages.Count = 0 AndAlso Now < Until
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        End While
        ' Exactly one message means the tick ran once and no further tick started after Stop.
        Assert.AreEqual(1, Messages.Count)
        Assert.IsFalse(Frm.TimerImport.Enabled)
    End Sub

    <Test> Public Sub ADoubleClickOnAFilteredGridLoadsThatRow()
        AddFullObservation(1, "AF0101001", Today, "alice")
        AddFullObservation(2, "PK0201001", Today, "bob")
        Dim Frm As FrmWMP_Entry = OpenEntry(LogIn("admin", "admin123"))
        ' As the grid's header filter does.
        CType(Frm.dgv.DataSource, BindingSource).Filter = "ID = 2"
        DoubleClickRow(Frm, 0)
        Assert.IsEmpty(Messages)
        ' The double-click must load the row shown at index 0 of the filtered view, which is bob's
        ' PK0201001 entry.
        Assert.AreEqual("PK0201001", Frm.cmbDORVOMEX_ID.SelectedValue)
        Assert.IsTrue(Frm.dgv.Rows(0).Selected)
    End Sub

    <Test> Public Sub ReplacingAnEntryKeepsItsOwnCreator()
        AddFullObservation(1, "AF0101001", Today, "alice")
        AddFullObservation(2, "PK0201001", Today, "bob")
        Dim Main As FrmMain = LogIn("admin", "admin123")
        Dim Frm As FrmWMP_Entry = OpenEntry(Main)
        ' The row loaded first is alice's. The save is then made for PK0201001 today, which
        ' already exists as bob's row.
        DoubleClickRow(Frm, 0)
        SaveEntry(Main, Frm, "PK0201001", Today)
        ' Replacing keeps the existing row's Entry_By (bob) and adds no row.
        Assert.AreEqual("bob", OpenDataTable("T", "Select Entry_By from WMP where ID=2").Rows(0)(0))
        Assert.AreEqual(2, OpenDataTable("T", "Select * from WMP").Rows.Count)
    End Sub

    <Test> Public Sub AnEntryForAnOlderStoredDateReplacesIt()
        AddFullObservation(1, "AF0101001", Today.AddDays(-5), "carol")
        Dim Main As FrmMain = LogIn("admin", "admin123")
        SaveEntry(Main, OpenEntry(Main), "AF0101001", Today.AddDays(-5))
        ' Saving an entry for a village and date already stored asks to replace. After Yes, the
        ' table still has one row.
        StringAssert.StartsWith("Entry already exist", Messages(0))
        Assert.AreEqual(1, OpenDataTable("T", "Select * from WMP").Rows.Count)
    End Sub

    <Test> Public Sub AWmpFileIsWrittenForADate()
        AddObservation("AF0101001")
        AddObservation("AF0101002")
        Dim Frm As FrmWMP_DataExport = OpenExport(LogIn("admin", "admin123"))
        Dim Folder As String = NewFolder()
        ' The new folder is queued as the export destination.
        Paths.Enqueue(Folder)
        Frm.CmdOK.PerformClick()
        Assert.AreEqual({"2 record(s) found in the given date"}, Messages)
        Dim Written As New DataSet
        ' The file is named with the AF prefix of the village IDs and the date 20261210.
        Written.ReadXml(Path.Combine(Folder, "AF_20261210.wmp"))
        Assert.AreEqual(2, Written.Tables("WMP_Source").Rows.Count)
        Assert.AreEqual(80.5, Written.Tables("WMP_Source").Rows(0)("snow_depth"))
    End Sub

    <Test> Public Sub ADirectUploadPutsTheRowsIntoWmsAndAReplaceDoesNotDuplicateThem()
        AddObservation("AF0101001")
        AddObservation("AF0101002")
        Dim Frm As FrmWMP_DataExport = OpenExport(LogIn("admin", "admin123"))
        ' Synchronization uploads straight to the central WMS database instead of writing a file.
        Frm.rbSynchronization.Checked = True
        Frm.CmdOK.PerformClick()
        Assert.AreEqual("2 record(s) sucessfully uploaded on the server.", Messages.Last())
        Assert.AreEqual({"AF0101001_20261210", "AF0101002_20261210"}, CentralRows("WMS").Rows.Cast(Of DataRow)().Select(Function(R) R("Global_ID")))

        Answer = Function(Text) If(Text.Contains("already exist"), DialogResult.Yes, DialogResult.OK)
        ' Uploading the same two rows again asks whether to replace them. With Yes, WMS still
        ' holds exactly those two Global_IDs.
        Frm.CmdOK.PerformClick()
        Assert.AreEqual("2 record(s) already exist on the server. Do you want to replce existing record(s) with the latest?", Messages(3))
        Assert.AreEqual("2 record(s) sucessfully uploaded on the server.", Messages.Last())
        Assert.AreEqual({"AF0101001_20261210", "AF0101002_20261210"}, CentralRows("WMS").Rows.Cast(Of DataRow)().Select(Function(R) R("Global_ID")))
    End Sub
End Class
