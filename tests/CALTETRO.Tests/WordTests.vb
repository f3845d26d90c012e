Imports DocumentFormat.OpenXml.Packaging
Imports W = DocumentFormat.OpenXml.Wordprocessing

<TestFixture> Public Class WordTests
    ''' <summary>
    ''' Every test works in this one folder under the system temp path, and the exports write into
    ''' its "profiles" subfolder.
    ''' </summary>
    Private Work As String = Path.Combine(Path.GetTempPath(), "caltetro-word")

    <SetUp> Public Sub SetUp()
        Begin(Work)
        Directory.CreateDirectory(Path.Combine(Work, "profiles"))
        Import(Work, "", True)
    End Sub

    <TearDown> Public Sub TearDown()
        ' NUnit runs this after every test, pass or fail, so forms opened by one test are closed
        ' before the next starts.
        CloseAllForms()
    End Sub

    <Test> Public Sub TheProfileOfASettlementHoldsItsValuesAndHasAPdfBesideIt()
        ' Only settlement 110101 is exported, so the test expects exactly one .docx, named with
        ' the ID, an underscore, the English name and another underscore.
        MsWords.Export_Data_IntoWord(GeoDsetOrg, GeoDsetUpd, 110101, Path.Combine(Work, "profiles"), False, True)
        Dim Docx As String() = Directory.GetFiles(Path.Combine(Work, "profiles"), "*.docx")
        Assert.AreEqual(1, Docx.Length)
        Assert.IsTrue(Path.GetFileName(Docx(0)).StartsWith("110101_Alpha Village_"))
        CheckProfile(Docx(0), 110101)
    End Sub

    <Test> Public Sub TheOlderProfileRanksTheRiskiestVillageFirst()
        ' A column with an Expression is computed and read-only, so clearing both turns mhz_Risk
        ' into a plain column that can be assigned.
        With GeoDsetOrg.Tables("settlement").Columns("mhz_Risk")
            .Expression = "" : .ReadOnly = False
        End With
        ' The assertion below expects a risk of 0.5 to put this village at rank 1 of the 3
        ' assessed.
        GeoDsetOrg.Tables("settlement").Select("dorvomex_id=110101")(0)("mhz_Risk") = 0.5
        MsWords.Export_Data_IntoWord_Old_Before2021(GeoDsetOrg, GeoDsetUpd, 110101, Path.Combine(Work, "profiles"), False)
        Using Doc As WordprocessingDocument = WordprocessingDocument.Open(Directory.GetFiles(Path.Combine(Work, "profiles"), "*.docx")(0), False)
            StringAssert.Contains("come at number 1 priority ranking out of the 3 assessed villages", Doc.MainDocumentPart.Document.Body.InnerText)
        End Using
    End Sub

    ' The tables of the profile hold the settlement's values from GeoDsetOrg and GeoDsetUpd, and the PDF lies beside it.
    Private Sub CheckProfile(ByVal Docx As String, ByVal ID As Integer)
        Dim Org As DataRow = GeoDsetOrg.Tables("settlement").Select("dorvomex_id=" & ID)(0)
        Dim Upd As DataRow = GeoDsetUpd.Tables("settlement").Select("dorvomex_id=" & ID)(0)
        Using Doc As WordprocessingDocument = WordprocessingDocument.Open(Docx, False)
            Dim Body As W.Body = Doc.MainDocumentPart.Document.Body
            Dim Tables As List(Of W.Table) = Body.Elements(Of W.Table)().ToList()
            ' Table and row numbers are 1-based, but the returned list of cell texts is 0-based,
            ' so Cells(1, 3)(1) is the second cell of the third row of the first table.
            Dim Cells = Function(T As Integer, R As Integer) Tables(T - 1).Elements(Of W.TableRow)().ElementAt(R - 1).Elements(Of W.TableCell)().Select(Function(C) C.InnerText).ToList()
            Dim RowCount = Function(T As Integer) Tables(T - 1).Elements(Of W.TableRow)().Count()
            StringAssert.StartsWith(Org("stlmnt_n_en") & ID & ", ", Body.Elements(Of W.Paragraph)().First().InnerText)
            Assert.AreEqual(CStr(Org("Total_Population")), Cells(1, 3)(1))
            Assert.AreEqual(CStr(Org("Total_Household")), Cells(1, 8)(3))
            ' Hazard exposure: the zones of the activity zone, then those of the living zones.
            Dim Zones As List(Of String) = GeoDsetOrg.Tables("AZ_PhyExp").Select("DORVOMEX_ID=" & ID).Select(Function(R) CStr(R("hzdz_id"))).Concat(GeoDsetOrg.Tables("LZ_Exposure").Select("DORVOMEX_ID=" & ID).Select(Function(R) CStr(R("LZ_HZ_ID")))).ToList()
            ' Range(3, RowCount(2) - 2) covers row 3 through the last row, e.g. rows 3 to 6 when
            ' there are 6 rows; only five-cell rows count, and their second cell holds the zone
            ' ID.
            Dim Written As List(Of String) = Enumerable.Range(3, RowCount(2) - 2).Select(Function(R) Cells(2, R)).Where(Function(C) C.Count = 5).Select(Function(C) C(1)).ToList()
            ' The order of the zones is ignored, but each duplicate must appear as often in both
            ' lists.
            CollectionAssert.AreEquivalent(Zones, Written)
            ' The last row of table 3 is the multi-hazard one, shaded.
            Dim Last As Integer = RowCount(3)
            ' "0.####" keeps up to four decimals and drops trailing zeros, so 0.5 gives "0.5" and
            ' 0.12345 gives "0.1235".
            Assert.AreEqual({"Multi Hazard", Format(Org("mhz_exposure"), "0.####"), Format(Org("Susceptibility"), "0.##"), Format(Org("mhz_Coping_Capacity"), "0.##"), Format(Org("Adaptive_Capacity"), "0.##"), Format(Org("mhz_Vulnerability"), "0.##"), Format(Org("mhz_Risk"), "0.####")}, Cells(3, Last))
            ' Tables(2) is zero-based, so this is the third table, whose last row carries seven
            ' shadings, one for each of its seven cells.
            Assert.AreEqual(7, Tables(2).Elements(Of W.TableRow)().Last().Descendants(Of W.Shading)().Count())
            ' The last row of table 4 holds the overall change.
            Last = RowCount(4)
            ' Each change is the updated value minus the original, rounded to two decimals, with
            ' an empty first cell.
            Assert.AreEqual({"", Format(Upd("mhz_Vulnerability") - Org("mhz_Vulnerability"), "0.##"), Format(Upd("mhz_Risk") - Org("mhz_Risk"), "0.##")}, Cells(4, Last))
            ' The risk change must not round to "0".
            Assert.AreNotEqual("0", Cells(4, Last)(2))
        End Using
        Dim Pdf As String = File.ReadAllText(Path.ChangeExtension(Docx, ".pdf"))
        StringAssert.StartsWith("%PDF", Pdf)
        ' Tj is the PDF operator that shows a literal string, so the name must appear as plain
        ' text in the file.
        StringAssert.Contains("(" & Org("stlmnt_n_en") & ") Tj", Pdf)
    End Sub
End Class
