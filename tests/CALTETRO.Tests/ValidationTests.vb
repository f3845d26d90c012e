Imports DocumentFormat.OpenXml.Packaging
Imports DocumentFormat.OpenXml.Spreadsheet

<TestFixture> Public Class ValidationTests
    ''' <summary>
    ''' This fixture uses its own temp folder, apart from IndicesTests.
    ''' </summary>
    Private Work As String = Path.Combine(Path.GetTempPath(), "caltetro-validation")
    Private Main As FrmMain

    <SetUp> Public Sub SetUp()
        ' Only the main form is started here. Each test imports its own, possibly edited, data.
        Main = Begin(Work)
    End Sub

    <TearDown> Public Sub TearDown()
        CloseAllForms()
    End Sub

    ''' <summary>Imports the test geodatabase made from a copy of Data in which each (file, text, new text) is changed.</summary>
    Private Sub ImportChanged(ByVal ParamArray Edits As String())
        ' Every file from the program's Data folder is copied, so edits never touch the originals.
        Dim Data As String = Directory.CreateDirectory(Path.Combine(Work, "Data")).FullName
        For Each F As String In Directory.GetFiles(Path.Combine(Application.StartupPath, "Data"))
            File.Copy(F, Path.Combine(Data, Path.GetFileName(F)))
        Next
        ' Edits come in triples (file, old text, new text). For example, three edits give i = 0,
        ' 3, 6.
        For i As Integer = 0 To Edits.Length - 1 Step 3
            Dim Text As String = File.ReadAllText(Path.Combine(Data, Edits(i)))
            ' Splitting on the old text must give exactly 2 parts, meaning it occurs exactly once.
            ' An ambiguous or stale edit fails with the searched text as the message.
            Assert.AreEqual(2, Split(Text, Edits(i + 1)).Length, Edits(i + 1))
            ' The output argument ../test.gdb is relative to Data, so the geodatabase is built at
            ' Work/test.gdb, the first queued path.
            File.WriteAllText(Path.Combine(Data, Edits(i)), Text.Replace(Edits(i + 1), Edits(i + 2)))
        Next
        Process.Start(New ProcessStartInfo("sh", "make_gdb.sh ../test.gdb") With {.WorkingDirectory = Data, .UseShellExecute = False}).WaitForExit()
        Paths.Enqueue(Path.Combine(Work, "test.gdb"))
        ' The two paths are queued in this order for the geodatabase load, which follows the
        ' rbGeoDB choice.
        Paths.Enqueue(Path.Combine(Work, "test.caltetro"))
        Dim Frm As New frmDBSelection
        Frm.Show()
        Frm.rbGeoDB.Checked = True
        Frm.btnLoadDB.PerformClick()
    End Sub

    Private Function ReadSheet(ByVal FileName As String) As List(Of String())
        Using Doc As SpreadsheetDocument = SpreadsheetDocument.Open(FileName, False)
            ' Each row of the first worksheet part becomes an array of its cells' inner texts,
            ' header row included.
            Return Doc.WorkbookPart.WorksheetParts.First().Worksheet.Descendants(Of Row).Select(Function(R) R.Elements(Of Cell).Select(Function(C) C.InnerText).ToArray()).ToList()
        End Using
    End Function

    <Test> Public Sub ValidationListsTheNullTheDuplicateAndTheValueOutOfRange()
        ' 110101 is exposed to floods but its flood early warning (c3fld) is empty; living zone 4
        ' repeats local_id 3; 110102 has a1 150 (0 to 100).
        ImportChanged("Activity_Zone_Info.csv", "Mobile phone,0,100,0,-1,-1,-1,-1,-1,100,", "Mobile phone,0,100,0,-1,-1,-1,-1,-1,,",
                      "living_zone.csv", """,4,11010202,", """,3,11010202,",
                      "Activity_Zone_Info.csv", ",100,100,30,70,40,", ",100,100,150,70,40,")
        ClickMenu(Main, "&Data", "Data Validation")
        Dim Frm As frmDataValidation = Main.MdiChildren.OfType(Of frmDataValidation).Single()
        ' The loop steps through the validation pages until the button text is no longer Next. The
        ' final click after it writes the error workbook to the queued path.
        Do While Frm.btnNext.Text = "Next"
            Frm.btnNext.PerformClick()
        Loop
        Paths.Enqueue(Path.Combine(Work, "errors.xlsx"))
        Frm.btnNext.PerformClick()

        Dim Sheet As List(Of String()) = ReadSheet(Path.Combine(Work, "errors.xlsx"))
        ' Columns are found by header name, so the test does not depend on column order.
        Dim Col As Func(Of String, Integer) = Function(Name) Array.IndexOf(Sheet(0), Name)
        ' Each data row becomes "table | id | field | issue".
        Dim Listed As String() = Sheet.Skip(1).Select(Function(R) String.Join(" | ", R(Col("Table/Layer_Name")), R(Col("DORVOMEX_ID/LZ_ID/hzdz_id/LZ_HZ_ID")), R(Col("Issue_Field")), R(Col("Issue")))).ToArray()
        ' The empty early-warning value is listed twice: once as a null, and once as the
        ' flood-exposure rule. Both living zones that share local_id 3 are listed.
        Assert.AreEqual({"vuln_param_stlmnt | 110101 | c3fld | Contained null value",
                         "vuln_param_stlmnt | 110101 | c3fld | Village is exposed by Flood hazard but in the EWS field, it contained null value.",
                         "vuln_param_stlmnt | 110102 | a1 | Value is not within range",
                         "living_zone | 3 | local_id | Unique column local_id contain duplicate values",
                         "living_zone | 3 | local_id | Unique column local_id contain duplicate values"}, Listed)
    End Sub

    <Test> Public Sub ValidationListsANullStatusAndANullPopulationOnlyAsNull()
        ' Gamma Village has no status and living zone 11010101 no female count.
        ImportChanged("settlement.csv", "Gamma Village,Pending,", "Gamma Village,,", "Living_Zone_Info.csv", "11010101,120,58,62,", "11010101,120,58,,")
        ClickMenu(Main, "&Data", "Data Validation")
        Dim Frm As frmDataValidation = Main.MdiChildren.OfType(Of frmDataValidation).Single()
        Do While Frm.btnNext.Text = "Next"
            Frm.btnNext.PerformClick()
        Loop
        Paths.Enqueue(Path.Combine(Work, "errors.xlsx"))
        Frm.btnNext.PerformClick()

        Dim Sheet As List(Of String()) = ReadSheet(Path.Combine(Work, "errors.xlsx"))
        ' Only the two null entries are expected. Their IDs are left out of the joined text.
        Assert.AreEqual({"settlement | caltetro_status | Contained null value", "vuln_param_lz | p2b | Contained null value"},
                        Sheet.Skip(1).Select(Function(R) String.Join(" | ", R(Array.IndexOf(Sheet(0), "Table/Layer_Name")), R(Array.IndexOf(Sheet(0), "Issue_Field")), R(Array.IndexOf(Sheet(0), "Issue")))).ToArray())
    End Sub

    <Test> Public Sub CustomizedExportWritesTheCheckedColumns()
        Import(Work, "", True)
        ClickMenu(Main, "&Data", "Customized Export")
        Dim Frm As frmCustomized = Main.MdiChildren.OfType(Of frmCustomized).Single()
        ' Each pair names a checked list on the form and the displayed text of the item to check
        ' in it.
        For Each Pick As String() In {({"lstGenerals", "Settlement Name"}), ({"lstRawData", "Livelihood assistance A1"}), ({"lstScores", "Village Priority Rank"})}
            Dim List As CheckedListBox = Frm.Controls(Pick(0))
            ' FindIndex gives -1 when the text is missing, so a renamed item makes SetItemChecked
            ' throw.
            List.SetItemChecked(List.Items.Cast(Of Object).ToList().FindIndex(Function(I) List.GetItemText(I) = Pick(1)), True)
        Next
        Paths.Enqueue(Path.Combine(Work, "columns.xlsx"))
        ' Two files are asked for in turn: the checked columns first, then the exposure sheet.
        Paths.Enqueue(Path.Combine(Work, "exposure.xlsx"))
        Frm.btnExport.PerformClick()

        Dim Columns As List(Of String()) = ReadSheet(Path.Combine(Work, "columns.xlsx"))
        Assert.AreEqual({"Settlement Name", "Livelihood assistance A1", "Village Priority Rank"}, Columns(0))
        Assert.AreEqual({"Alpha Village", "60", "1"}, Columns.Single(Function(R) R(0) = "Alpha Village"))
        ' The sheet has a header and one row per settlement, giving 4 rows in all.
        Assert.AreEqual(4, Columns.Count)
        Dim Exposure As List(Of String()) = ReadSheet(Path.Combine(Work, "exposure.xlsx"))
        Assert.AreEqual({"DORVOMEX ID", "Settlement Name", "Hazard", "No of Hazard Zones", "% of AZ Area Exposed", "Population Exposed"}, Exposure(0))
        ' The exposure sheet has one row per Settlement_Exposure row, plus its header.
        Assert.AreEqual(GeoDsetOrg.Tables("Settlement_Exposure").Rows.Count + 1, Exposure.Count)
    End Sub

    <Test> Public Sub VillageSelectionFillsSelectedVLGsWithTheChosenIDs()
        Import(Work, "", True)
        ' ClickMenu does not return while the selection form is open. So this timer, every 50 ms,
        ' waits for a selection form whose grid is bound, stops itself, selects every row except
        ' Beta Village, and clicks OK.
        Dim Pick As New Timer With {.Interval = 50}
        AddHandler Pick.Tick, Sub()
                                  For Each Frm As FrmVlgSelection In Application.OpenForms.OfType(Of FrmVlgSelection).Where(Function(F) F.dgv.DataSource IsNot Nothing).ToList()
                                      Pick.Stop()
                                      Frm.dgv.ClearSelection()
                                      For Each Row As DataGridViewRow In Frm.dgv.Rows
                                          Row.Selected = Row.Cells("stlmnt_n_en").Value <> "Beta Village"
                                      Next
                                      Frm.btnOK.PerformClick()
                                  Next
                              End Sub
        Pick.Start()
        ClickMenu(Main, "&Data", "Village Profile")
        ' The IDs are sorted because SelectedVLGs need not keep the grid order.
        Assert.AreEqual({"110101", "110103"}, SelectedVLGs.Split(",").OrderBy(Function(ID) ID).ToArray())
    End Sub

    <Test> Public Sub CustomizedExportOfAnOpenedFileListsTheColumns()
        ' A .caltetro file is opened, and latitude and longitude are not wanted.
        Paths.Enqueue(Import(Work, "", False))
        Dim Db As New frmDBSelection
        Db.Show()
        Db.rbOLD_DB.Checked = True
        Db.btnLoadDB.PerformClick()
        ClickMenu(Main, "&Data", "Customized Export")
        Dim Frm As frmCustomized = Main.MdiChildren.OfType(Of frmCustomized).Single()
        Assert.IsTrue(Frm.lstGenerals.Items.Cast(Of Object).Any(Function(I) Frm.lstGenerals.GetItemText(I) = "Settlement Name"))
        Assert.IsFalse(Frm.lstGenerals.Items.Cast(Of Object).Any(Function(I) Frm.lstGenerals.GetItemText(I) = "Latitude"))
    End Sub

    <Test> Public Sub CustomizedExportWithNothingCheckedAsksForAColumn()
        Import(Work, "", True)
        ClickMenu(Main, "&Data", "Customized Export")
        Main.MdiChildren.OfType(Of frmCustomized).Single().btnExport.PerformClick()
        Assert.AreEqual("Kindly check at least one column to export.", Messages.Last())
    End Sub

    <Test> Public Sub VillageSelectionOfAGridFilteredToNoRowsTakesNothing()
        Import(Work, "", True)
        Dim Frm As New FrmVlgSelection
        Frm.Show()
        ' The filter matches no row, so OK has nothing selected. SelectedVLGs stays empty and a
        ' message asks for a row.
        CType(Frm.dgv.DataSource, DataTable).DefaultView.RowFilter = "stlmnt_n_en = 'Nowhere'"
        Frm.btnOK.PerformClick()
        Assert.AreEqual("", SelectedVLGs)
        StringAssert.StartsWith("Kindly select atleast one row", Messages.Last())
    End Sub
End Class
