' Fills a Word report template for one village from ADO.NET DataSets through Office interop, and
' refreshes Excel workbooks in a hidden Excel instance. Export_Data_IntoWord and
' Export_Data_IntoWord_Old_Before2021 each copy CALTETRO.docx to a timestamped path and open the
' copy in a hidden Word instance. They type bookmark text through FillBookMarkInMsWordFile and
' write table cells at fixed row and column numbers, then save, optionally export a PDF, and quit
' Word. Coded answers become display text through GetValueByCode against lookup tables in
' DBManageDset. The risk effect of each changed activity is measured with
' GetIndividualActivityRiskIndex, which applies one updated field to a merged copy of the original
' data. Both exports read DBManageDset and GeoDsetOrg directly rather than through parameters, and
' both change their inputs: expressions are assigned onto UpdDset's settlement columns and null
' lz_pop_exp values are written back as 0 in OrgDset.
Imports Microsoft.Office.Interop
Imports System.IO
Imports System.Data.OleDb

Module MsWords
    ''' <summary>
    ''' Releases one COM reference held by obj, then forces a garbage collection. Any exception from
    ''' ReleaseComObject, such as obj not being a COM object, is caught and ignored. GC.Collect runs
    ''' in Finally, so it runs on both paths.
    ''' </summary>
    Private Sub releaseObject(ByVal obj As Object)
        Try
            System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
            obj = Nothing
        Catch ex As Exception
            obj = Nothing
        Finally
            GC.Collect()
        End Try
    End Sub
    ''' <summary>
    ''' Opens SourceFilePath in a new hidden Excel instance, refreshes the workbook's external data
    ''' and pivot tables with RefreshAll, and saves the result under DestinationFilePath. There is
    ''' no error handler, so a failure to open, refresh or save raises to the caller. When the
    ''' method completes, the result is True.
    ''' </summary>
    Public Function HandleXLSFile(ByVal SourceFilePath As String, ByVal DestinationFilePath As String) As Boolean
        ' CreateObject starts a separate Excel process through COM, and the result is cast to the
        ' interop Application type. Visible is set to False before the workbook is opened.
        Dim app As Microsoft.Office.Interop.Excel.Application = CreateObject("Excel.Application")
        app.Visible = False
        Dim book As Microsoft.Office.Interop.Excel.Workbook = app.Workbooks.Open(SourceFilePath)
        ' RefreshAll must run before SaveAs so that the saved copy holds the refreshed values.
        book.RefreshAll()
        ' SaveAs writes the refreshed workbook to the destination path. The source file on disk is
        ' only read.
        book.SaveAs(DestinationFilePath)
        book.Close()
        ' The application and workbook references are handed to releaseObject only after the
        ' workbook has been closed.
        releaseObject(app)
        releaseObject(book)

        Return True
    End Function
    ''' <summary>
    ''' Builds one village's report from the CALTETRO.docx template. DORVOMEX_IDs selects the
    ''' village in every table filter. OrgDset holds the assessed values and UpdDset the updated
    ''' ones, and table 4 compares the two. The result is True whatever happens, and the path of the
    ''' saved file is not returned.
    ''' </summary>
    Public Function Export_Data_IntoWord(ByVal OrgDset As DataSet, ByVal UpdDset As DataSet, ByVal DORVOMEX_IDs As Integer, ByVal FolderPath As String, ByVal OpenDocuments As Boolean, Optional ByVal ExportToPDF As Boolean = False)
        ' With On Error Resume Next, any statement that throws is skipped and the next one runs. A
        ' missing row, a null that cannot convert, or an absent column therefore leaves that cell
        ' with its template text instead of stopping the export.
        On Error Resume Next
        ' CreateObject starts a new Word process that stays hidden for the whole export. Every
        ' document operation below goes through this one instance.
        Dim oWord As Microsoft.Office.Interop.Word.Application = CreateObject("Word.Application")
        Dim ElementStartNumber As Long
        Dim WTable As Word.Table

        oWord.Visible = False
        ' DoEvents lets the Windows Forms message loop run, so the application's windows keep
        ' responding during the long interop calls. It is repeated inside the loops for the same
        ' reason.
        Application.DoEvents()
        ' This With block on the settlement table spans the whole export, so every bare .Select
        ' below filters settlement rows unless an inner With replaces it.
        With OrgDset.Tables("settlement")
            ' Each lookup of the village takes element (0) of the Select result, so the id is
            ' expected to match a settlement row. With duplicate ids, the first match is used.
            Dim SaveFileName As String = .Select("dorvomex_id=" & DORVOMEX_IDs)(0)("stlmnt_n_en")
            Dim AdminName As String = .Select("dorvomex_id=" & DORVOMEX_IDs)(0)("adm1_n_en") & ", " & .Select("dorvomex_id=" & DORVOMEX_IDs)(0)("adm0_n_en")
            ' The path has the form FolderPath\id_name_date-time.docx, and the date and time parts
            ' come from ConvertDateToLong and ConvertTimeToLong. Slashes and backslashes in the
            ' name become spaces so that the name cannot add folder levels. For example, id 42 and
            ' name "North/East" give a file part starting "42_North East_".
            Dim SavePath As String = FolderPath & "\" & DORVOMEX_IDs & "_" & SaveFileName.Replace("/", " ").Replace("\", " ") & "_" & ConvertDateToLong(Date.Now) & "-" & ConvertTimeToLong(Date.Now) & ".docx"
            ' The template in the startup folder is copied first, so every later edit and the Save
            ' go to the copy and the template is only read. File.Copy does not overwrite an
            ' existing file at SavePath.
            File.Copy(Application.StartupPath & "\CALTETRO.docx", SavePath)
            Application.DoEvents()
            ' The fifth positional argument of Documents.Open is the password needed to open the
            ' document, passed here as a fixed string.
            Dim MyDoc As Word.Document = oWord.Documents.Open(SavePath, , , , "DOCUMENT_PASSWORD")

            Dim TotalVillages As Integer = .Rows.Count
            ' The village's place, from 1, with the settlements sorted by mhz_risk highest first, as
            ' Village_Priority_Rank is numbered on import. Three riskier villages give 4.
            Dim VillageRankFromTop As Integer = Array.IndexOf(.Select("dorvomex_id is not null", "mhz_risk desc"), .Select("dorvomex_id=" & DORVOMEX_IDs)(0)) + 1
            Dim VillageAdmin As DataRow = .Select("dorvomex_id=" & DORVOMEX_IDs)(0)
            ' UpdatedRow is the same village in UpdDset. Its mhz values are read only near the
            ' end, after the settlement expressions have been copied onto UpdDset.
            Dim UpdatedRow As DataRow = UpdDset.Tables("settlement").Select("dorvomex_id=" & DORVOMEX_IDs)(0)
            Dim VPop As Long = 0
            Dim VHolds As Long = 0
            Dim VulnerabilityScale As String = String.Empty
            Dim RiskScale As String = String.Empty
            ' Count(p1) counts this village's Living_Zone rows whose p1 is not null. That count is
            ' reported as the number of living zones in the background text.
            Dim LZTotal As Int16 = OrgDset.Tables("Living_Zone").Compute("Count(p1)", "dorvomex_id=" & DORVOMEX_IDs)
            ' The Header bookmark gets bold text on two lines: the village name, then the id
            ' followed by the adm1 and adm0 names, separated by commas.
            FillBookMarkInMsWordFile(oWord, "Header", SaveFileName & Environment.NewLine & DORVOMEX_IDs & ", " & AdminName, True, False)
            ' These two totals are the denominators of every per-person and per-household figure
            ' below.
            VHolds = VillageAdmin("Total_Household")
            VPop = VillageAdmin("Total_Population")
            ' Format rounds the index to at most two decimals and returns a string, which late
            ' binding turns back into a number for the comparison. After rounding, values up to
            ' 0.3 are Low, values above 0.6 are High, and the rest are Medium. For example, 0.296
            ' rounds to 0.3 and is Low, 0.45 is Medium, and 0.62 is High.
            VulnerabilityScale = IIf(Format(VillageAdmin("mhz_Vulnerability"), "0.##") <= 0.3, "Low", IIf(Format(VillageAdmin("mhz_Vulnerability"), "0.##") > 0.6, "High", "Medium"))
            ' Risk uses the same cut points on mhz_Risk, so 0.61 gives High and 0.3 gives Low.
            RiskScale = IIf(Format(VillageAdmin("mhz_Risk"), "0.##") <= 0.3, "Low", IIf(Format(VillageAdmin("mhz_Risk"), "0.##") > 0.6, "High", "Medium"))
            ' The background paragraph is built one sentence at a time and typed into the
            ' Background bookmark in a single call. The order of these statements is the sentence
            ' order in the report.
            Dim BGdesc As String = String.Format("The village comprised of {0} population and {1} households. The population resides in {2} living zone(s). ", VPop, VHolds, LZTotal)
            BGdesc += String.Format("The village is exposed by {0} hazards with cumulative exposure of {1}. ", VillageAdmin("TotHazard"), Format(VillageAdmin("mhz_exposure"), "0.##"))
            BGdesc += String.Format("The vulnerability and multi hazards risk index are {0} ({1}) and {2} ({3}) respectively. ", Format(VillageAdmin("mhz_Vulnerability"), "0.##"), VulnerabilityScale, Format(VillageAdmin("mhz_Risk"), "0.##"), RiskScale)
            ' The survey sentence is added only when udate parses as a date. It prints the month
            ' name, a comma and the four-digit year, not the day.
            If IsDate(VillageAdmin("udate")) Then
                Dim tempDate As Date = CDate(VillageAdmin("udate"))
                BGdesc += String.Format("The CALTETRO was conducted on {0}.", tempDate.ToString("MMMM, yyyy"))
            End If
            FillBookMarkInMsWordFile(oWord, "Background", BGdesc, False, False)


            'Village demographic
            ElementStartNumber = 3
            ' Every row and column number below is tied to the fixed layout of table 1 in
            ' CALTETRO.docx, rows 3 to 41 and columns 2 to 7. Inserting or removing a template row
            ' shifts every later write.
            WTable = MyDoc.Tables(1)
            oWord.Application.Selection.GoTo(Word.WdGoToItem.wdGoToTable, , , "0")
            With .Select("dorvomex_id=" & DORVOMEX_IDs)(0)
                ' Cells are written through WTable.Cell(row, column), so these writes do not
                ' depend on where the Selection is. Row 3 gets the population and row 4 the
                ' average household size: 523 people in 100 households gives 5.23, shown as "5.2".
                WTable.Cell(ElementStartNumber + 0, 2).Range.Text = VPop
                WTable.Cell(ElementStartNumber + 1, 2).Range.Text = Format(VPop / VHolds, "0.#")
            End With

            ' In this block each column is summed over all of the village's living zones. Rows 5
            ' to 8 of column 2 show p2a to p2e as shares of population, with p2a and p2b together
            ' in row 5, so sums of 150 and 50 with 500 people show "30 : 10". Column 4 shows h1a
            ' to h1e as plain sums in rows 3 to 7.
            With OrgDset.Tables("Living_Zone")
                'Expert Judement LZ Exposure
                WTable.Cell(ElementStartNumber + 2, 2).Range.Text = Format(.Compute("sum(p2a)", "dorvomex_id=" & DORVOMEX_IDs) * 100 / VPop, "0.#") & " : " & Format(.Compute("sum(p2b)", "dorvomex_id=" & DORVOMEX_IDs) * 100 / VPop, "0.#")
                WTable.Cell(ElementStartNumber + 3, 2).Range.Text = Format(.Compute("sum(p2c)", "dorvomex_id=" & DORVOMEX_IDs) * 100 / VPop, "0.#")
                WTable.Cell(ElementStartNumber + 4, 2).Range.Text = Format(.Compute("sum(p2d)", "dorvomex_id=" & DORVOMEX_IDs) * 100 / VPop, "0.#")
                WTable.Cell(ElementStartNumber + 5, 2).Range.Text = Format(.Compute("sum(p2e)", "dorvomex_id=" & DORVOMEX_IDs) * 100 / VPop, "0.#")

                'Ethnic Profile in number
                WTable.Cell(ElementStartNumber + 0, 4).Range.Text = .Compute("sum(h1a)", "dorvomex_id=" & DORVOMEX_IDs)
                WTable.Cell(ElementStartNumber + 1, 4).Range.Text = .Compute("sum(h1b)", "dorvomex_id=" & DORVOMEX_IDs)
                WTable.Cell(ElementStartNumber + 2, 4).Range.Text = .Compute("sum(h1c)", "dorvomex_id=" & DORVOMEX_IDs)
                WTable.Cell(ElementStartNumber + 3, 4).Range.Text = .Compute("sum(h1d)", "dorvomex_id=" & DORVOMEX_IDs)
                WTable.Cell(ElementStartNumber + 4, 4).Range.Text = .Compute("sum(h1e)", "dorvomex_id=" & DORVOMEX_IDs)
                'Ethnic Profile in Percent
                WTable.Cell(ElementStartNumber + 0, 5).Range.Text = Format(.Compute("sum(h1a)", "dorvomex_id=" & DORVOMEX_IDs) * 100 / VHolds, "0.#")
                ' The column 5 shares divide by households, not population: 25 out of 100
                ' households shows "25".
                WTable.Cell(ElementStartNumber + 1, 5).Range.Text = Format(.Compute("sum(h1b)", "dorvomex_id=" & DORVOMEX_IDs) * 100 / VHolds, "0.#")
                WTable.Cell(ElementStartNumber + 2, 5).Range.Text = Format(.Compute("sum(h1c)", "dorvomex_id=" & DORVOMEX_IDs) * 100 / VHolds, "0.#")
                WTable.Cell(ElementStartNumber + 3, 5).Range.Text = Format(.Compute("sum(h1d)", "dorvomex_id=" & DORVOMEX_IDs) * 100 / VHolds, "0.#")
                WTable.Cell(ElementStartNumber + 4, 5).Range.Text = Format(.Compute("sum(h1e)", "dorvomex_id=" & DORVOMEX_IDs) * 100 / VHolds, "0.#")

                ' Row 8 of column 4 holds the household total that the column 5 shares are
                ' measured against.
                WTable.Cell(ElementStartNumber + 5, 4).Range.Text = VHolds
            End With

            'OR
            ElementStartNumber = 10
            ' Row 10 begins the Activity_Zone answers: rows 10 to 14 in column 2 and rows 11 to 14
            ' in column 4.
            Application.DoEvents()
            'Full Cell
            With OrgDset.Tables("Activity_Zone").Select("dorvomex_id=" & DORVOMEX_IDs)(0)
                ' Every value in this block comes from the first Activity_Zone row of the village.
                ' Coded answers pass through GetValueByCode, which turns a numeric code into the
                ' Display text of the row with that NCode in a DBManageDset lookup table. A code
                ' with no matching row shows "Err".
                WTable.Cell(ElementStartNumber + 0, 2).Range.Text = GetValueByCode(DBManageDset.Tables("Positive_Bool"), .Item("s1"), "NCode", "Display")
                ' s3 and s5 are written as numbers rounded to one decimal rather than being looked
                ' up.
                WTable.Cell(ElementStartNumber + 1, 2).Range.Text = Format(.Item("s3"), "0.#")
                WTable.Cell(ElementStartNumber + 2, 2).Range.Text = Format(.Item("s5"), "0.#")
                WTable.Cell(ElementStartNumber + 3, 2).Range.Text = GetValueByCode(DBManageDset.Tables("TertiaryCare_Facilities"), .Item("s4"), "NCode", "Display")
                WTable.Cell(ElementStartNumber + 4, 2).Range.Text = GetValueByCode(DBManageDset.Tables("Admin_Distance"), .Item("s6"), "NCode", "Display")

                'FULL CELL
                WTable.Cell(ElementStartNumber + 1, 4).Range.Text = GetValueByCode(DBManageDset.Tables("Positive_Bool"), .Item("s2a"), "NCode", "Display")
                WTable.Cell(ElementStartNumber + 2, 4).Range.Text = GetValueByCode(DBManageDset.Tables("Positive_Bool"), .Item("s2b"), "NCode", "Display")
                WTable.Cell(ElementStartNumber + 3, 4).Range.Text = GetValueByCode(DBManageDset.Tables("Positive_Bool"), .Item("s2c"), "NCode", "Display")
                WTable.Cell(ElementStartNumber + 4, 4).Range.Text = GetValueByCode(DBManageDset.Tables("Positive_Bool"), .Item("s2d"), "NCode", "Display")


                'Critical Effective Facility
                ElementStartNumber = 16

                ' Rows 16 and 17 each carry two answers, one in column 2 and one in column 4.
                WTable.Cell(ElementStartNumber, 2).Range.Text = GetValueByCode(DBManageDset.Tables("Positive_Bool"), .Item("c7"), "NCode", "Display")
                WTable.Cell(ElementStartNumber, 4).Range.Text = GetValueByCode(DBManageDset.Tables("Positive_Bool"), .Item("c8"), "NCode", "Display")

                WTable.Cell(ElementStartNumber + 1, 2).Range.Text = GetValueByCode(DBManageDset.Tables("EmergencyStock"), .Item("c5"), "NCode", "Display")
                ' Each lowercase "haven" in the looked-up label is replaced with "Shelter" before
                ' it is written. The match is case-sensitive, so "Haven" stays as it is.
                WTable.Cell(ElementStartNumber + 1, 4).Range.Text = GetValueByCode(DBManageDset.Tables("SafeHaven_Master"), .Item("c9"), "NCode", "Display").Replace("haven", "Shelter")


                'Critical Vital Facility
                ElementStartNumber = 19
                ' Rows 19 to 21 of column 2 hold c1a, c1b and c1c.
                WTable.Cell(ElementStartNumber + 0, 2).Range.Text = GetValueByCode(DBManageDset.Tables("Positive_Bool"), .Item("c1a"), "NCode", "Display")
                WTable.Cell(ElementStartNumber + 1, 2).Range.Text = GetValueByCode(DBManageDset.Tables("Positive_Bool"), .Item("c1b"), "NCode", "Display")
                WTable.Cell(ElementStartNumber + 2, 2).Range.Text = GetValueByCode(DBManageDset.Tables("Positive_Bool"), .Item("c1c"), "NCode", "Display")

                'Critical Lifeline Facility
                ElementStartNumber = 23
                ' Rows 23 to 28 of column 2 hold c2a, then the c2b_a text, then c2b to c2e.
                WTable.Cell(ElementStartNumber + 0, 2).Range.Text = GetValueByCode(DBManageDset.Tables("Positive_Bool"), .Item("c2a"), "NCode", "Display")
                ' c2b_a is free text and is written unchanged, and only when it is present. A null
                ' leaves the template text in row 24.
                If .Item("c2b_a") IsNot DBNull.Value Then WTable.Cell(ElementStartNumber + 1, 2).Range.Text = .Item("c2b_a")
                WTable.Cell(ElementStartNumber + 2, 2).Range.Text = GetValueByCode(DBManageDset.Tables("Positive_Bool"), .Item("c2b"), "NCode", "Display")
                WTable.Cell(ElementStartNumber + 3, 2).Range.Text = GetValueByCode(DBManageDset.Tables("Positive_Bool"), .Item("c2c"), "NCode", "Display")
                WTable.Cell(ElementStartNumber + 4, 2).Range.Text = GetValueByCode(DBManageDset.Tables("Positive_Bool"), .Item("c2d"), "NCode", "Display")
                WTable.Cell(ElementStartNumber + 5, 2).Range.Text = GetValueByCode(DBManageDset.Tables("Positive_Bool"), .Item("c2e"), "NCode", "Display")


                ' ElementStartNumber is reset to 19 and increased before each write, so the first
                ' exposed hazard lands on row 20, the next on row 21, and so on. These rows share
                ' column 2 with the facility answers above, and the hazard list uses only columns
                ' 3 to 7.
                ElementStartNumber = 19
                ' Every hazard type except mhz is visited in Hazard_Master order. A row is filled
                ' only when the village's Activity_Zone row has a non-null column named after the
                ' type followed by "_Exposure".
                For Each HRows As DataRow In OrgDset.Tables("Hazard_Master").Select("hzd_type<>'mhz'")
                    If .Item(HRows.Item("hzd_type") & "_Exposure") IsNot DBNull.Value Then
                        ElementStartNumber += 1
                        Application.DoEvents()
                        WTable.Cell(ElementStartNumber, 3).Range.Text = GetHazardName(HRows.Item("hzd_type"))

                        ' Column 4 shows the area exposure from az_area_Exp as stored, without
                        ' formatting.
                        WTable.Cell(ElementStartNumber, 4).Range.Text = OrgDset.Tables("az_area_Exp").Select("dorvomex_id=" & DORVOMEX_IDs)(0).Item(HRows.Item("hzd_type") & "_Exposure")
                        ' A null population exposure is written back as 0 into OrgDset's
                        ' lz_pop_exp row. This changes the caller's data set, and the cell beside
                        ' it then shows 0.
                        If OrgDset.Tables("lz_pop_exp").Select("dorvomex_id=" & DORVOMEX_IDs)(0).Item(HRows.Item("hzd_type") & "_Exposure") Is DBNull.Value Then OrgDset.Tables("lz_pop_exp").Select("dorvomex_id=" & DORVOMEX_IDs)(0).Item(HRows.Item("hzd_type") & "_Exposure") = 0
                        ' Column 5 shows exposed population as a whole-number percentage of the
                        ' village: 120 out of 500 gives 24.
                        WTable.Cell(ElementStartNumber, 5).Range.Text = FormatNumber(OrgDset.Tables("lz_pop_exp").Select("dorvomex_id=" & DORVOMEX_IDs)(0).Item(HRows.Item("hzd_type") & "_Exposure") * 100 / VPop, 0)

                        ' Only the hazard types in this list have a c3 answer, and every other
                        ' type gets "NA". The test is a substring search in the comma-separated
                        ' text. A looked-up "Not Applicable" is shown as "(No)".
                        If "c3ava,c3cun,c3cyc,c3lds,c3tsu,c3fld,c3dbf,c3flf,c3rem".Contains("c3" & HRows.Item("hzd_type")) Then
                            Dim pvalue As String = GetValueByCode(DBManageDset.Tables("Positive_Bool"), .Item("c3" & HRows.Item("hzd_type")), "NCode", "Display")
                            If pvalue = "Not Applicable" Then pvalue = "(No)"
                            WTable.Cell(ElementStartNumber, 6).Range.Text = pvalue
                        Else
                            WTable.Cell(ElementStartNumber, 6).Range.Text = "NA"
                        End If

                        ' Column 7 depends on whether Activity_Zone has a c6 column for this
                        ' hazard type, which is checked on the table schema rather than against a
                        ' list. The prefix "Safe haven " is removed from the label, and "Not
                        ' Applicable" becomes "(No)", as in column 6.
                        If OrgDset.Tables("Activity_Zone").Columns("c6" & HRows.Item("hzd_type")) IsNot Nothing Then
                            Dim pvalue As String = GetValueByCode(DBManageDset.Tables("SafeHaven_Master"), .Item("c6" & HRows.Item("hzd_type")), "NCode", "Display").Replace("Safe haven ", "")
                            If pvalue = "Not Applicable" Then pvalue = "(No)"
                            WTable.Cell(ElementStartNumber, 7).Range.Text = pvalue
                        Else
                            WTable.Cell(ElementStartNumber, 7).Range.Text = "NA"
                        End If
                    End If
                Next

                'Community Level Risk Index
                ElementStartNumber = 30
                ' Rows 30 and 31 hold four community answers: c4a and c4b in column 2, and c4c and
                ' c4d in column 4.
                WTable.Cell(ElementStartNumber + 0, 2).Range.Text = GetValueByCode(DBManageDset.Tables("Positive_Bool"), .Item("c4a"), "NCode", "Display")
                WTable.Cell(ElementStartNumber + 1, 2).Range.Text = GetValueByCode(DBManageDset.Tables("Positive_Bool"), .Item("c4b"), "NCode", "Display")

                WTable.Cell(ElementStartNumber, 4).Range.Text = GetValueByCode(DBManageDset.Tables("Positive_Bool"), .Item("c4c"), "NCode", "Display")
                WTable.Cell(ElementStartNumber + 1, 4).Range.Text = GetValueByCode(DBManageDset.Tables("Positive_Bool"), .Item("c4d"), "NCode", "Display")

                'Non-food livelihood material assistance
                ElementStartNumber = 33
                ' a1, a2, a3 and a5 are written as raw values, with no lookup, in rows 33 to 36.
                WTable.Cell(ElementStartNumber + 0, 2).Range.Text = .Item("a1")
                WTable.Cell(ElementStartNumber + 1, 2).Range.Text = .Item("a2")
                WTable.Cell(ElementStartNumber + 2, 2).Range.Text = .Item("a3")
                WTable.Cell(ElementStartNumber + 3, 2).Range.Text = .Item("a5")

                ElementStartNumber = 37
                ' Row 37 spreads the three a6 values across columns 2, 3 and 4.
                WTable.Cell(ElementStartNumber, 2).Range.Text = .Item("a6a")
                WTable.Cell(ElementStartNumber, 3).Range.Text = .Item("a6b")
                WTable.Cell(ElementStartNumber, 4).Range.Text = .Item("a6c")

                'Capacity Development Opportunities
                ElementStartNumber = 39
                ' Rows 39 to 41 hold a4a to a4c in column 2, a4d to a4f in column 4, and a4g and
                ' a4h in column 6. ElementStartNumber is set to 39 before each group because the
                ' groups share the same rows.
                WTable.Cell(ElementStartNumber, 2).Range.Text = GetValueByCode(DBManageDset.Tables("Positive_Bool"), .Item("a4a"), "NCode", "Display")
                WTable.Cell(ElementStartNumber + 1, 2).Range.Text = GetValueByCode(DBManageDset.Tables("Positive_Bool"), .Item("a4b"), "NCode", "Display")
                WTable.Cell(ElementStartNumber + 2, 2).Range.Text = GetValueByCode(DBManageDset.Tables("Positive_Bool"), .Item("a4c"), "NCode", "Display")

                ElementStartNumber = 39
                WTable.Cell(ElementStartNumber, 4).Range.Text = GetValueByCode(DBManageDset.Tables("Positive_Bool"), .Item("a4d"), "NCode", "Display")
                WTable.Cell(ElementStartNumber + 1, 4).Range.Text = GetValueByCode(DBManageDset.Tables("Positive_Bool"), .Item("a4e"), "NCode", "Display")
                WTable.Cell(ElementStartNumber + 2, 4).Range.Text = GetValueByCode(DBManageDset.Tables("Positive_Bool"), .Item("a4f"), "NCode", "Display")

                'Donor's supported activities
                ElementStartNumber = 39
                WTable.Cell(ElementStartNumber, 6).Range.Text = GetValueByCode(DBManageDset.Tables("Positive_Bool"), .Item("a4g"), "NCode", "Display")
                WTable.Cell(ElementStartNumber + 1, 6).Range.Text = GetValueByCode(DBManageDset.Tables("Positive_Bool"), .Item("a4h"), "NCode", "Display")
            End With

            'Hazard Information Table Number 2
            ElementStartNumber = 2
            Application.DoEvents()
            ' Row 3 of table 2 is written without adding a row, so the template must already
            ' contain it. Each later activity-zone row is appended with Rows.Add before it is
            ' written, because ElementStartNumber starts at 2 and is increased first.
            WTable = MyDoc.Tables(2)
            oWord.Application.Selection.GoTo(Word.WdGoToItem.wdGoToTable, , , "1")
            With GeoDsetOrg
                ' Hazards are taken in ExportOrder. Each AZ_PhyExp row for this village and hazard
                ' type gives one table row, so a hazard with no such rows is left out and one with
                ' two rows appears twice.
                For Each HRows As DataRow In .Tables("Hazard_Master").Select("hzd_type<>''", "ExportOrder")
                    For Each AZ_PHE_Rows As DataRow In .Tables("AZ_PhyExp").Select("DORVOMEX_ID=" & DORVOMEX_IDs & " and hzd_type='" & HRows.Item("hzd_type") & "'")
                        ' A hazard with a null Hazard_Name gets no table rows, even when exposure
                        ' rows exist for it.
                        If HRows.Item("Hazard_Name") IsNot DBNull.Value Then
                            ElementStartNumber += 1
                            Application.DoEvents()
                            If ElementStartNumber > 3 Then WTable.Rows.Add()
                            WTable.Cell(ElementStartNumber, 1).Range.Text = HRows.Item("Hazard_Name")
                            If AZ_PHE_Rows.Item("hzdz_id") Is DBNull.Value Then
                                WTable.Cell(ElementStartNumber, 2).Range.Text = "-"
                            Else
                                WTable.Cell(ElementStartNumber, 2).Range.Text = AZ_PHE_Rows.Item("hzdz_id")
                            End If
                            ' Intensity and return period are shown with the first letter upper
                            ' case and the rest lower case, so "HIGH" becomes "High". An empty
                            ' value gives Right a negative length, which throws and leaves that
                            ' cell unset.
                            WTable.Cell(ElementStartNumber, 3).Range.Text = Left(AZ_PHE_Rows.Item("intensity"), 1).ToUpper & Right(AZ_PHE_Rows.Item("intensity"), AZ_PHE_Rows.Item("intensity").ToString.Length - 1).ToLower
                            WTable.Cell(ElementStartNumber, 4).Range.Text = Left(AZ_PHE_Rows.Item("return_period"), 1).ToUpper & Right(AZ_PHE_Rows.Item("return_period"), AZ_PHE_Rows.Item("return_period").ToString.Length - 1).ToLower
                            ' Only the first activity-zone row gets "NA" in column 5. That cell is
                            ' merged down over all activity-zone rows below, so one "NA" spans the
                            ' section.
                            If ElementStartNumber = 3 Then WTable.Cell(ElementStartNumber, 5).Range.Text = "NA"
                        End If
                    Next
                Next
            End With

            ' Suppose three activity-zone rows fill rows 3 to 5 and the table ends at row 5.
            ' ElementStartNumber becomes 6, and two appended rows take the table to row 7. Row 6
            ' becomes the merged "Living Zone Level" label, and row 7 waits for the first
            ' living-zone hazard.
            ElementStartNumber = ElementStartNumber + 1
            'Add Blank row before Livinf Zone Level contribution on Hazard Exposure Level
            WTable.Rows.Add()
            WTable.Rows.Add()

            'merge the cell from blank row
            Dim RowBeforeLivingzone As Integer = ElementStartNumber
            ' Column 5 is merged from row 3 down to the last activity-zone row, ElementStartNumber
            ' - 1, which is row 5 in the example above.
            WTable.Cell(3, 5).Merge(WTable.Cell(ElementStartNumber - 1, 5))
            ' Merging cells 1 to 5 of the label row makes one full-width cell, which is then
            ' addressed as cell 1 for its text, shading and alignment.
            WTable.Cell(ElementStartNumber, 1).Merge(WTable.Cell(ElementStartNumber, 5))
            WTable.Cell(ElementStartNumber, 1).Range.Text = "Living Zone Level"
            WTable.Cell(ElementStartNumber, 1).Shading.BackgroundPatternColor = Word.WdColor.wdColorGray125
            WTable.Cell(ElementStartNumber, 1).VerticalAlignment = Word.WdCellVerticalAlignment.wdCellAlignVerticalCenter
            With GeoDsetOrg
                For Each HRows As DataRow In .Tables("Hazard_Master").Select("hzd_type<>''", "ExportOrder")
                    ' LZ_Exposure rows are read in the same hazard order. The first one goes into
                    ' the row already appended above, which is why a row is added only once
                    ' ElementStartNumber is past RowBeforeLivingzone + 1.
                    For Each LZ_HzdRows As DataRow In .Tables("LZ_Exposure").Select("DORVOMEX_ID=" & DORVOMEX_IDs & " and hzd_type='" & HRows.Item("hzd_type") & "'")
                        If HRows.Item("Hazard_Name") IsNot DBNull.Value Then
                            ElementStartNumber += 1
                            Application.DoEvents()
                            If RowBeforeLivingzone + 1 <> ElementStartNumber Then
                                WTable.Rows.Add()
                            End If
                            ' Living-zone rows put LZ_HZ_ID in column 2, or "-" when it is null,
                            ' just as the activity-zone rows do with hzdz_id.
                            WTable.Cell(ElementStartNumber, 1).Range.Text = HRows.Item("Hazard_Name")
                            If LZ_HzdRows.Item("LZ_HZ_ID") Is DBNull.Value Then
                                WTable.Cell(ElementStartNumber, 2).Range.Text = "-"
                            Else
                                WTable.Cell(ElementStartNumber, 2).Range.Text = LZ_HzdRows.Item("LZ_HZ_ID")
                            End If
                            WTable.Cell(ElementStartNumber, 3).Range.Text = Left(LZ_HzdRows.Item("intensity"), 1).ToUpper & Right(LZ_HzdRows.Item("intensity"), LZ_HzdRows.Item("intensity").ToString.Length - 1).ToLower
                            WTable.Cell(ElementStartNumber, 4).Range.Text = Left(LZ_HzdRows.Item("return_period"), 1).ToUpper & Right(LZ_HzdRows.Item("return_period"), LZ_HzdRows.Item("return_period").ToString.Length - 1).ToLower
                            ' Column 5 shows the exposed head count with its share of the village
                            ' population, so 120 out of 500 gives "120 (24%)".
                            WTable.Cell(ElementStartNumber, 5).Range.Text = LZ_HzdRows.Item("PopExposed") & " (" & Format(LZ_HzdRows.Item("PopExposed") * 100 / VPop, "0.#") & "%)"
                        End If
                    Next
                Next
            End With

            'Table 3 Information Table Number 3
            ElementStartNumber = 1
            ' Table 3 gets one row, from row 2 on, for each hazard in ExportOrder whose settlement
            ' exposure is not null. Rows after the first are appended.
            WTable = MyDoc.Tables(3)
            oWord.Application.Selection.GoTo(Word.WdGoToItem.wdGoToTable, , , "1")
            With GeoDsetOrg
                For Each HRows As DataRow In .Tables("Hazard_Master").Select("hzd_type<>''", "ExportOrder")
                    ' The exposure column is looked up on the settlement row as the type followed
                    ' by "_exposure". A hazard with a null value gets no row.
                    If VillageAdmin.Item(HRows.Item("hzd_type") & "_exposure") IsNot DBNull.Value Then
                        ElementStartNumber += 1
                        Application.DoEvents()
                        If ElementStartNumber > 2 Then WTable.Rows.Add()
                        WTable.Cell(ElementStartNumber, 1).Range.Text = HRows.Item("Hazard_Name")
                        ' Exposure and risk are shown to four decimals, and the other indices to
                        ' two.
                        WTable.Cell(ElementStartNumber, 2).Range.Text = Format(VillageAdmin.Item(HRows.Item("hzd_type") & "_exposure"), "0.####")
                        ' Susceptibility and Adaptive_Capacity are single village values. They are
                        ' written only in the first row and in the "Multi Hazard" row, and the
                        ' merges after the loop stretch the first row's value down its column.
                        If ElementStartNumber = 2 Or HRows.Item("Hazard_Name") = "Multi Hazard" Then WTable.Cell(ElementStartNumber, 3).Range.Text = Format(VillageAdmin.Item("Susceptibility"), "0.##")
                        WTable.Cell(ElementStartNumber, 4).Range.Text = Format(VillageAdmin.Item(HRows.Item("hzd_type") & "_Coping_Capacity"), "0.##")
                        If ElementStartNumber = 2 Or HRows.Item("Hazard_Name") = "Multi Hazard" Then WTable.Cell(ElementStartNumber, 5).Range.Text = Format(VillageAdmin.Item("Adaptive_Capacity"), "0.##")
                        WTable.Cell(ElementStartNumber, 6).Range.Text = Format(VillageAdmin.Item(HRows.Item("hzd_type") & "_Vulnerability"), "0.##")
                        WTable.Cell(ElementStartNumber, 7).Range.Text = Format(VillageAdmin.Item(HRows.Item("hzd_type") & "_Risk"), "0.####")
                    End If
                Next
            End With
            ' The last row of table 3 is bolded and shaded whichever hazard it holds. When the
            ' Multi Hazard entry is last in ExportOrder, that is the combined row.
            For TColumns As Byte = 1 To WTable.Columns.Count
                WTable.Cell(WTable.Rows.Count, TColumns).Range.Font.Bold = True
                WTable.Cell(WTable.Rows.Count, TColumns).Shading.BackgroundPatternColor = Word.WdColor.wdColorGray125
            Next
            ' Columns 3 and 5 are merged from row 2 to the row before the last. The value written
            ' in row 2 then spans every earlier hazard row, while the last row keeps its own
            ' values. When the table ends at row 6, rows 2 to 5 merge and row 6 stays separate.
            WTable.Cell(2, 3).Merge(WTable.Cell(WTable.Rows.Count - 1, 3))
            WTable.Cell(2, 5).Merge(WTable.Cell(WTable.Rows.Count - 1, 5))


            'Table 4 Information Table Number 4
            ElementStartNumber = 3
            ' Table 4 lists the activities whose change alone moves the risk index. Each
            ' DB_Management row with ValueField True and Activity_Type FOCUS names a table and a
            ' field. True is joined into the filter as text, giving "ValueField=True".
            WTable = MyDoc.Tables(4)
            For Each FRows As DataRow In DBManageDset.Tables("DB_Management").Select("ValueField=" & True & " AND Activity_Type='FOCUS'", "")
                ' The original and updated values must both be non-null, and they must differ,
                ' before the activity is tested.
                If OrgDset.Tables(FRows.Item("Tables")).Select("dorvomex_id=" & DORVOMEX_IDs)(0).Item(FRows.Item("Field_Name")) IsNot DBNull.Value AndAlso
                    UpdDset.Tables(FRows.Item("Tables")).Select("dorvomex_id=" & DORVOMEX_IDs)(0).Item(FRows.Item("Field_Name")) IsNot DBNull.Value Then
                    If OrgDset.Tables(FRows.Item("Tables")).Select("dorvomex_id=" & DORVOMEX_IDs)(0).Item(FRows.Item("Field_Name")) <> UpdDset.Tables(FRows.Item("Tables")).Select("dorvomex_id=" & DORVOMEX_IDs)(0).Item(FRows.Item("Field_Name")) Then
                        ' The copy from GetIndividualActivityRiskIndex holds the original data
                        ' with only this one field replaced, so its mhz_Risk shows the effect of
                        ' this activity alone.
                        Dim NDset As DataSet = GetIndividualActivityRiskIndex(OrgDset, UpdDset, FRows.Item("Tables"), DORVOMEX_IDs, FRows.Item("Field_Name"))
                        If NDset.Tables("settlement").Select("dorvomex_id=" & DORVOMEX_IDs)(0).Item("mhz_Risk") <> OrgDset.Tables("settlement").Select("dorvomex_id=" & DORVOMEX_IDs)(0).Item("mhz_Risk") Then
                            ' Activity names are written from row 4 on, and a row is appended
                            ' after each one. After the loop, the last row is the one appended
                            ' after the last listed activity, or the template's last row when no
                            ' activity qualifies.
                            ElementStartNumber += 1
                            Application.DoEvents()
                            WTable.Cell(ElementStartNumber, 1).Range.Text = FRows.Item("Activity_Name")
                            WTable.Rows.Add()
                        End If
                    End If
                End If
            Next


            ' Copying these three settlement column expressions from OrgDset makes the UpdDset
            ' columns computed from the updated inputs. UpdatedRow is read after this, so its
            ' vulnerability and risk reflect the updated values. The change stays on UpdDset after
            ' the call.
            UpdDset.Tables("settlement").Columns("mhz_Coping_Capacity").Expression = OrgDset.Tables("settlement").Columns("mhz_Coping_Capacity").Expression
            UpdDset.Tables("settlement").Columns("mhz_Vulnerability").Expression = OrgDset.Tables("settlement").Columns("mhz_Vulnerability").Expression
            UpdDset.Tables("settlement").Columns("mhz_Risk").Expression = OrgDset.Tables("settlement").Columns("mhz_Risk").Expression


            'Overall Outcome
            WTable = MyDoc.Tables(4)
            ' The last row of table 4 gets the overall change as updated minus original:
            ' vulnerability in column 2 and risk in column 3. For example, 0.52 against 0.60 shows
            ' "-0.08".
            ElementStartNumber = WTable.Rows.Count
            Application.DoEvents()
            WTable.Cell(ElementStartNumber, 2).Range.Text = Format(UpdatedRow.Item("mhz_Vulnerability") - VillageAdmin.Item("mhz_Vulnerability"), "0.##")
            WTable.Cell(ElementStartNumber, 3).Range.Text = Format(UpdatedRow.Item("mhz_Risk") - VillageAdmin.Item("mhz_Risk"), "0.##")

            With MyDoc
                ' The protection type is set to none before the copy is saved.
                .Protect(Word.WdProtectionType.wdNoProtection)
                .WritePassword = ""
            End With
            oWord.Application.Selection.GoTo(Word.WdGoToItem.wdGoToPage, , , "0")
            ' Save writes to SavePath, the copy opened above, so the template file is not
            ' modified.
            MyDoc.Save()
            Application.DoEvents()
            ' The PDF sits beside the .docx under the same name. Every ".docx" in the path is
            ' removed, not only the extension. It is written only when ExportToPDF is True.
            ' OpenDocuments is passed as OpenAfterExport, so it decides whether the PDF opens once
            ' written; Word itself stays hidden.
            If ExportToPDF Then MyDoc.ExportAsFixedFormat(SavePath.Replace(".docx", "") & ".pdf", Word.WdExportFormat.wdExportFormatPDF, OpenDocuments, Word.WdExportOptimizeFor.wdExportOptimizeForOnScreen, Word.WdExportRange.wdExportAllDocument, 1, 1, Word.WdExportItem.wdExportDocumentContent, False, True, Word.WdExportCreateBookmarks.wdExportCreateNoBookmarks, True, True, False)
            MyDoc.Close()
            ' The document is closed before Quit ends the hidden Word process started for this
            ' export.
            oWord.Quit()

            oWord = Nothing
        End With

        Return True
    End Function
    ''' <summary>
    ''' Follows the same steps as Export_Data_IntoWord, from the template copy to the PDF export,
    ''' with these differences. The header is "name (id)" on one line, and the background text adds
    ''' the village's priority rank. The c9 and c6 shelter labels are written without text
    ''' replacement. Table 4 writes each activity's change in vulnerability and risk beside its name
    ''' and labels, then bolds and shades an "Overall Outcome" row.
    ''' </summary>
    Public Function Export_Data_IntoWord_Old_Before2021(ByVal OrgDset As DataSet, ByVal UpdDset As DataSet, ByVal DORVOMEX_IDs As Integer, ByVal FolderPath As String, ByVal OpenDocuments As Boolean, Optional ByVal ExportToPDF As Boolean = False)
        ' A statement that throws is skipped and the next one runs, so a missing row or value
        ' leaves template text in place, and the result is True in every case.
        On Error Resume Next
        Dim oWord As Microsoft.Office.Interop.Word.Application = CreateObject("Word.Application")
        Dim ElementStartNumber As Long
        Dim WTable As Word.Table

        oWord.Visible = False
        Application.DoEvents()
        ' Every bare .Select in this routine filters the settlement table, and the cell addresses
        ' below match the table layout used by Export_Data_IntoWord.
        With OrgDset.Tables("settlement")
            Dim SaveFileName As String = .Select("dorvomex_id=" & DORVOMEX_IDs)(0)("stlmnt_n_en")

            ' The saved file follows the same id_name_date-time.docx pattern, with slashes in the
            ' name turned into spaces.
            Dim SavePath As String = FolderPath & "\" & DORVOMEX_IDs & "_" & SaveFileName.Replace("/", " ").Replace("\", " ") & "_" & ConvertDateToLong(Date.Now) & "-" & ConvertTimeToLong(Date.Now) & ".docx"
            File.Copy(Application.StartupPath & "\CALTETRO.docx", SavePath)
            Application.DoEvents()
            Dim MyDoc As Word.Document = oWord.Documents.Open(SavePath, , , , "DOCUMENT_PASSWORD")

            Dim TotalVillages As Integer = .Rows.Count
            ' The village's place, from 1, with the settlements sorted by mhz_risk highest first, as
            ' Village_Priority_Rank is numbered on import. Three riskier villages give 4.
            Dim VillageRankFromTop As Integer = Array.IndexOf(.Select("dorvomex_id is not null", "mhz_risk desc"), .Select("dorvomex_id=" & DORVOMEX_IDs)(0)) + 1
            Dim VillageAdmin As DataRow = .Select("dorvomex_id=" & DORVOMEX_IDs)(0)
            Dim UpdatedRow As DataRow = UpdDset.Tables("settlement").Select("dorvomex_id=" & DORVOMEX_IDs)(0)
            Dim VPop As Long = 0
            Dim VHolds As Long = 0
            Dim VulnerabilityScale As String = String.Empty
            Dim RiskScale As String = String.Empty
            Dim LZTotal As Int16 = OrgDset.Tables("Living_Zone").Compute("Count(p1)", "dorvomex_id=" & DORVOMEX_IDs)
            ' The header here is one bold line with the id in parentheses after the name.
            FillBookMarkInMsWordFile(oWord, "Header", SaveFileName & " (" & DORVOMEX_IDs & ")", True, False)
            VHolds = VillageAdmin("Total_Household")
            VPop = VillageAdmin("Total_Population")
            ' The cut points are the same as in the other export: up to 0.3 after two-decimal
            ' rounding is Low, and above 0.6 is High.
            VulnerabilityScale = IIf(Format(VillageAdmin("mhz_Vulnerability"), "0.##") <= 0.3, "Low", IIf(Format(VillageAdmin("mhz_Vulnerability"), "0.##") > 0.6, "High", "Medium"))
            RiskScale = IIf(Format(VillageAdmin("mhz_Risk"), "0.##") <= 0.3, "Low", IIf(Format(VillageAdmin("mhz_Risk"), "0.##") > 0.6, "High", "Medium"))
            Dim BGdesc As String = String.Format("The village comprised of {0} population and {1} households. The population resides in {2} living zone(s). ", VPop, VHolds, LZTotal)
            BGdesc += String.Format("The village is exposed by {0} hazards with cumulative exposure of {1}. ", VillageAdmin("TotHazard"), Format(VillageAdmin("mhz_exposure"), "0.##"))
            BGdesc += String.Format("The vulnerability and multi hazards risk index are {0} ({1}) and {2} ({3}) respectively. ", Format(VillageAdmin("mhz_Vulnerability"), "0.##"), VulnerabilityScale, Format(VillageAdmin("mhz_Risk"), "0.##"), RiskScale)
            ' TotalVillages is the number of rows in the settlement table, whatever their ids.
            BGdesc += String.Format("Based on risk index, the village is come at number {0} priority ranking out of the {1} assessed villages. ", VillageRankFromTop, TotalVillages)
            If IsDate(VillageAdmin("udate")) Then
                Dim tempDate As Date = CDate(VillageAdmin("udate"))
                BGdesc += String.Format("The CALTETRO was conducted on {0}.", tempDate.ToString("MMMM, yyyy"))
            End If
            FillBookMarkInMsWordFile(oWord, "Background", BGdesc, False, False)


            'Village demographic
            ElementStartNumber = 3
            ' All row and column numbers below follow the fixed layout of table 1 in CALTETRO.docx. A
            ' template row added or removed shifts every later write.
            WTable = MyDoc.Tables(1)
            oWord.Application.Selection.GoTo(Word.WdGoToItem.wdGoToTable, , , "0")
            With .Select("dorvomex_id=" & DORVOMEX_IDs)(0)
                WTable.Cell(ElementStartNumber + 0, 2).Range.Text = VPop
                ' Average household size is population divided by households, to one decimal.
                WTable.Cell(ElementStartNumber + 1, 2).Range.Text = Format(VPop / VHolds, "0.#")
            End With

            ' p2 sums become population shares and h1 sums become household shares, in the same
            ' rows and columns as in the other export.
            With OrgDset.Tables("Living_Zone")
                'Expert Judement LZ Exposure
                WTable.Cell(ElementStartNumber + 2, 2).Range.Text = Format(.Compute("sum(p2a)", "dorvomex_id=" & DORVOMEX_IDs) * 100 / VPop, "0.#") & " : " & Format(.Compute("sum(p2b)", "dorvomex_id=" & DORVOMEX_IDs) * 100 / VPop, "0.#")
                WTable.Cell(ElementStartNumber + 3, 2).Range.Text = Format(.Compute("sum(p2c)", "dorvomex_id=" & DORVOMEX_IDs) * 100 / VPop, "0.#")
                WTable.Cell(ElementStartNumber + 4, 2).Range.Text = Format(.Compute("sum(p2d)", "dorvomex_id=" & DORVOMEX_IDs) * 100 / VPop, "0.#")
                WTable.Cell(ElementStartNumber + 5, 2).Range.Text = Format(.Compute("sum(p2e)", "dorvomex_id=" & DORVOMEX_IDs) * 100 / VPop, "0.#")

                'Ethnic Profile in number
                WTable.Cell(ElementStartNumber + 0, 4).Range.Text = .Compute("sum(h1a)", "dorvomex_id=" & DORVOMEX_IDs)
                WTable.Cell(ElementStartNumber + 1, 4).Range.Text = .Compute("sum(h1b)", "dorvomex_id=" & DORVOMEX_IDs)
                WTable.Cell(ElementStartNumber + 2, 4).Range.Text = .Compute("sum(h1c)", "dorvomex_id=" & DORVOMEX_IDs)
                WTable.Cell(ElementStartNumber + 3, 4).Range.Text = .Compute("sum(h1d)", "dorvomex_id=" & DORVOMEX_IDs)
                WTable.Cell(ElementStartNumber + 4, 4).Range.Text = .Compute("sum(h1e)", "dorvomex_id=" & DORVOMEX_IDs)
                'Ethnic Profile in Percent
                WTable.Cell(ElementStartNumber + 0, 5).Range.Text = Format(.Compute("sum(h1a)", "dorvomex_id=" & DORVOMEX_IDs) * 100 / VHolds, "0.#")
                WTable.Cell(ElementStartNumber + 1, 5).Range.Text = Format(.Compute("sum(h1b)", "dorvomex_id=" & DORVOMEX_IDs) * 100 / VHolds, "0.#")
                WTable.Cell(ElementStartNumber + 2, 5).Range.Text = Format(.Compute("sum(h1c)", "dorvomex_id=" & DORVOMEX_IDs) * 100 / VHolds, "0.#")
                WTable.Cell(ElementStartNumber + 3, 5).Range.Text = Format(.Compute("sum(h1d)", "dorvomex_id=" & DORVOMEX_IDs) * 100 / VHolds, "0.#")
                WTable.Cell(ElementStartNumber + 4, 5).Range.Text = Format(.Compute("sum(h1e)", "dorvomex_id=" & DORVOMEX_IDs) * 100 / VHolds, "0.#")

                WTable.Cell(ElementStartNumber + 5, 4).Range.Text = VHolds
            End With

            'OR
            ElementStartNumber = 10
            Application.DoEvents()
            'Full Cell
            With OrgDset.Tables("Activity_Zone").Select("dorvomex_id=" & DORVOMEX_IDs)(0)
                WTable.Cell(ElementStartNumber + 0, 2).Range.Text = GetValueByCode(DBManageDset.Tables("Positive_Bool"), .Item("s1"), "NCode", "Display")
                WTable.Cell(ElementStartNumber + 1, 2).Range.Text = Format(.Item("s3"), "0.#")
                WTable.Cell(ElementStartNumber + 2, 2).Range.Text = Format(.Item("s5"), "0.#")
                WTable.Cell(ElementStartNumber + 3, 2).Range.Text = GetValueByCode(DBManageDset.Tables("TertiaryCare_Facilities"), .Item("s4"), "NCode", "Display")
                WTable.Cell(ElementStartNumber + 4, 2).Range.Text = GetValueByCode(DBManageDset.Tables("Admin_Distance"), .Item("s6"), "NCode", "Display")

                'FULL CELL
                WTable.Cell(ElementStartNumber + 1, 4).Range.Text = GetValueByCode(DBManageDset.Tables("Positive_Bool"), .Item("s2a"), "NCode", "Display")
                WTable.Cell(ElementStartNumber + 2, 4).Range.Text = GetValueByCode(DBManageDset.Tables("Positive_Bool"), .Item("s2b"), "NCode", "Display")
                WTable.Cell(ElementStartNumber + 3, 4).Range.Text = GetValueByCode(DBManageDset.Tables("Positive_Bool"), .Item("s2c"), "NCode", "Display")
                WTable.Cell(ElementStartNumber + 4, 4).Range.Text = GetValueByCode(DBManageDset.Tables("Positive_Bool"), .Item("s2d"), "NCode", "Display")


                'Critical Effective Facility
                ElementStartNumber = 16

                WTable.Cell(ElementStartNumber, 2).Range.Text = GetValueByCode(DBManageDset.Tables("Positive_Bool"), .Item("c7"), "NCode", "Display")
                WTable.Cell(ElementStartNumber, 4).Range.Text = GetValueByCode(DBManageDset.Tables("Positive_Bool"), .Item("c8"), "NCode", "Display")

                WTable.Cell(ElementStartNumber + 1, 2).Range.Text = GetValueByCode(DBManageDset.Tables("EmergencyStock"), .Item("c5"), "NCode", "Display")
                ' Here the c9 label is written exactly as looked up, with no word replaced.
                WTable.Cell(ElementStartNumber + 1, 4).Range.Text = GetValueByCode(DBManageDset.Tables("SafeHaven_Master"), .Item("c9"), "NCode", "Display")


                'Critical Vital Facility
                ElementStartNumber = 19
                WTable.Cell(ElementStartNumber + 0, 2).Range.Text = GetValueByCode(DBManageDset.Tables("Positive_Bool"), .Item("c1a"), "NCode", "Display")
                WTable.Cell(ElementStartNumber + 1, 2).Range.Text = GetValueByCode(DBManageDset.Tables("Positive_Bool"), .Item("c1b"), "NCode", "Display")
                WTable.Cell(ElementStartNumber + 2, 2).Range.Text = GetValueByCode(DBManageDset.Tables("Positive_Bool"), .Item("c1c"), "NCode", "Display")

                'Critical Lifeline Facility
                ElementStartNumber = 23
                WTable.Cell(ElementStartNumber + 0, 2).Range.Text = GetValueByCode(DBManageDset.Tables("Positive_Bool"), .Item("c2a"), "NCode", "Display")
                If .Item("c2b_a") IsNot DBNull.Value Then WTable.Cell(ElementStartNumber + 1, 2).Range.Text = .Item("c2b_a")
                WTable.Cell(ElementStartNumber + 2, 2).Range.Text = GetValueByCode(DBManageDset.Tables("Positive_Bool"), .Item("c2b"), "NCode", "Display")
                WTable.Cell(ElementStartNumber + 3, 2).Range.Text = GetValueByCode(DBManageDset.Tables("Positive_Bool"), .Item("c2c"), "NCode", "Display")
                WTable.Cell(ElementStartNumber + 4, 2).Range.Text = GetValueByCode(DBManageDset.Tables("Positive_Bool"), .Item("c2d"), "NCode", "Display")
                WTable.Cell(ElementStartNumber + 5, 2).Range.Text = GetValueByCode(DBManageDset.Tables("Positive_Bool"), .Item("c2e"), "NCode", "Display")


                ' Hazard rows again begin at row 20 and fill columns 3 to 7, beside the facility
                ' answers in column 2.
                ElementStartNumber = 19
                For Each HRows As DataRow In OrgDset.Tables("Hazard_Master").Select("hzd_type<>'mhz'")
                    If .Item(HRows.Item("hzd_type") & "_Exposure") IsNot DBNull.Value Then
                        ElementStartNumber += 1
                        Application.DoEvents()
                        WTable.Cell(ElementStartNumber, 3).Range.Text = GetHazardName(HRows.Item("hzd_type"))

                        WTable.Cell(ElementStartNumber, 4).Range.Text = OrgDset.Tables("az_area_Exp").Select("dorvomex_id=" & DORVOMEX_IDs)(0).Item(HRows.Item("hzd_type") & "_Exposure")
                        ' A null population exposure is stored back as 0 in OrgDset here as well.
                        If OrgDset.Tables("lz_pop_exp").Select("dorvomex_id=" & DORVOMEX_IDs)(0).Item(HRows.Item("hzd_type") & "_Exposure") Is DBNull.Value Then OrgDset.Tables("lz_pop_exp").Select("dorvomex_id=" & DORVOMEX_IDs)(0).Item(HRows.Item("hzd_type") & "_Exposure") = 0
                        WTable.Cell(ElementStartNumber, 5).Range.Text = FormatNumber(OrgDset.Tables("lz_pop_exp").Select("dorvomex_id=" & DORVOMEX_IDs)(0).Item(HRows.Item("hzd_type") & "_Exposure") * 100 / VPop, 0)

                        If "c3ava,c3cun,c3cyc,c3lds,c3tsu,c3fld,c3dbf,c3flf,c3rem".Contains("c3" & HRows.Item("hzd_type")) Then
                            Dim pvalue As String = GetValueByCode(DBManageDset.Tables("Positive_Bool"), .Item("c3" & HRows.Item("hzd_type")), "NCode", "Display")
                            If pvalue = "Not Applicable" Then pvalue = "(No)"
                            WTable.Cell(ElementStartNumber, 6).Range.Text = pvalue
                        Else
                            WTable.Cell(ElementStartNumber, 6).Range.Text = "NA"
                        End If

                        If OrgDset.Tables("Activity_Zone").Columns("c6" & HRows.Item("hzd_type")) IsNot Nothing Then
                            ' The c6 label is written without removing any prefix, and only "Not
                            ' Applicable" is rewritten, to "(No)".
                            Dim pvalue As String = GetValueByCode(DBManageDset.Tables("SafeHaven_Master"), .Item("c6" & HRows.Item("hzd_type")), "NCode", "Display")
                            If pvalue = "Not Applicable" Then pvalue = "(No)"
                            WTable.Cell(ElementStartNumber, 7).Range.Text = pvalue
                        Else
                            WTable.Cell(ElementStartNumber, 7).Range.Text = "NA"
                        End If
                    End If
                Next

                'Community Level Risk Index
                ElementStartNumber = 30
                WTable.Cell(ElementStartNumber + 0, 2).Range.Text = GetValueByCode(DBManageDset.Tables("Positive_Bool"), .Item("c4a"), "NCode", "Display")
                WTable.Cell(ElementStartNumber + 1, 2).Range.Text = GetValueByCode(DBManageDset.Tables("Positive_Bool"), .Item("c4b"), "NCode", "Display")

                WTable.Cell(ElementStartNumber, 4).Range.Text = GetValueByCode(DBManageDset.Tables("Positive_Bool"), .Item("c4c"), "NCode", "Display")
                WTable.Cell(ElementStartNumber + 1, 4).Range.Text = GetValueByCode(DBManageDset.Tables("Positive_Bool"), .Item("c4d"), "NCode", "Display")

                'Non-food livelihood material assistance
                ElementStartNumber = 33
                WTable.Cell(ElementStartNumber + 0, 2).Range.Text = .Item("a1")
                WTable.Cell(ElementStartNumber + 1, 2).Range.Text = .Item("a2")
                WTable.Cell(ElementStartNumber + 2, 2).Range.Text = .Item("a3")
                WTable.Cell(ElementStartNumber + 3, 2).Range.Text = .Item("a5")

                ElementStartNumber = 37
                WTable.Cell(ElementStartNumber, 2).Range.Text = .Item("a6a")
                WTable.Cell(ElementStartNumber, 3).Range.Text = .Item("a6b")
                WTable.Cell(ElementStartNumber, 4).Range.Text = .Item("a6c")

                'Capacity Development Opportunities
                ElementStartNumber = 39
                WTable.Cell(ElementStartNumber, 2).Range.Text = GetValueByCode(DBManageDset.Tables("Positive_Bool"), .Item("a4a"), "NCode", "Display")
                WTable.Cell(ElementStartNumber + 1, 2).Range.Text = GetValueByCode(DBManageDset.Tables("Positive_Bool"), .Item("a4b"), "NCode", "Display")
                WTable.Cell(ElementStartNumber + 2, 2).Range.Text = GetValueByCode(DBManageDset.Tables("Positive_Bool"), .Item("a4c"), "NCode", "Display")

                ElementStartNumber = 39
                WTable.Cell(ElementStartNumber, 4).Range.Text = GetValueByCode(DBManageDset.Tables("Positive_Bool"), .Item("a4d"), "NCode", "Display")
                WTable.Cell(ElementStartNumber + 1, 4).Range.Text = GetValueByCode(DBManageDset.Tables("Positive_Bool"), .Item("a4e"), "NCode", "Display")
                WTable.Cell(ElementStartNumber + 2, 4).Range.Text = GetValueByCode(DBManageDset.Tables("Positive_Bool"), .Item("a4f"), "NCode", "Display")

                'Donor's supported activities
                ElementStartNumber = 39
                WTable.Cell(ElementStartNumber, 6).Range.Text = GetValueByCode(DBManageDset.Tables("Positive_Bool"), .Item("a4g"), "NCode", "Display")
                WTable.Cell(ElementStartNumber + 1, 6).Range.Text = GetValueByCode(DBManageDset.Tables("Positive_Bool"), .Item("a4h"), "NCode", "Display")
            End With

            'Hazard Information Table Number 2
            ElementStartNumber = 2
            Application.DoEvents()
            WTable = MyDoc.Tables(2)
            oWord.Application.Selection.GoTo(Word.WdGoToItem.wdGoToTable, , , "1")
            ' Table 2 is built from GeoDsetOrg in ExportOrder: activity-zone rows first, then the
            ' label row, then the living-zone rows.
            With GeoDsetOrg
                For Each HRows As DataRow In .Tables("Hazard_Master").Select("hzd_type<>''", "ExportOrder")
                    For Each AZ_PHE_Rows As DataRow In .Tables("AZ_PhyExp").Select("DORVOMEX_ID=" & DORVOMEX_IDs & " and hzd_type='" & HRows.Item("hzd_type") & "'")
                        If HRows.Item("Hazard_Name") IsNot DBNull.Value Then
                            ElementStartNumber += 1
                            Application.DoEvents()
                            If ElementStartNumber > 3 Then WTable.Rows.Add()
                            WTable.Cell(ElementStartNumber, 1).Range.Text = HRows.Item("Hazard_Name")
                            If AZ_PHE_Rows.Item("hzdz_id") Is DBNull.Value Then
                                WTable.Cell(ElementStartNumber, 2).Range.Text = "-"
                            Else
                                WTable.Cell(ElementStartNumber, 2).Range.Text = AZ_PHE_Rows.Item("hzdz_id")
                            End If
                            WTable.Cell(ElementStartNumber, 3).Range.Text = Left(AZ_PHE_Rows.Item("intensity"), 1).ToUpper & Right(AZ_PHE_Rows.Item("intensity"), AZ_PHE_Rows.Item("intensity").ToString.Length - 1).ToLower
                            WTable.Cell(ElementStartNumber, 4).Range.Text = Left(AZ_PHE_Rows.Item("return_period"), 1).ToUpper & Right(AZ_PHE_Rows.Item("return_period"), AZ_PHE_Rows.Item("return_period").ToString.Length - 1).ToLower
                            If ElementStartNumber = 3 Then WTable.Cell(ElementStartNumber, 5).Range.Text = "NA"
                        End If
                    Next
                Next
            End With

            ' Two rows are appended next: one for the "Living Zone Level" label and one for the
            ' first living-zone hazard.
            ElementStartNumber = ElementStartNumber + 1
            'Add Blank row before Livinf Zone Level contribution on Hazard Exposure Level
            WTable.Rows.Add()
            WTable.Rows.Add()

            'merge the cell from blank row
            Dim RowBeforeLivingzone As Integer = ElementStartNumber
            WTable.Cell(3, 5).Merge(WTable.Cell(ElementStartNumber - 1, 5))
            WTable.Cell(ElementStartNumber, 1).Merge(WTable.Cell(ElementStartNumber, 5))
            WTable.Cell(ElementStartNumber, 1).Range.Text = "Living Zone Level"
            WTable.Cell(ElementStartNumber, 1).Shading.BackgroundPatternColor = Word.WdColor.wdColorGray125
            WTable.Cell(ElementStartNumber, 1).VerticalAlignment = Word.WdCellVerticalAlignment.wdCellAlignVerticalCenter
            With GeoDsetOrg
                For Each HRows As DataRow In .Tables("Hazard_Master").Select("hzd_type<>''", "ExportOrder")
                    For Each LZ_HzdRows As DataRow In .Tables("LZ_Exposure").Select("DORVOMEX_ID=" & DORVOMEX_IDs & " and hzd_type='" & HRows.Item("hzd_type") & "'")
                        If HRows.Item("Hazard_Name") IsNot DBNull.Value Then
                            ElementStartNumber += 1
                            Application.DoEvents()
                            If RowBeforeLivingzone + 1 <> ElementStartNumber Then
                                WTable.Rows.Add()
                            End If
                            WTable.Cell(ElementStartNumber, 1).Range.Text = HRows.Item("Hazard_Name")
                            If LZ_HzdRows.Item("LZ_HZ_ID") Is DBNull.Value Then
                                WTable.Cell(ElementStartNumber, 2).Range.Text = "-"
                            Else
                                WTable.Cell(ElementStartNumber, 2).Range.Text = LZ_HzdRows.Item("LZ_HZ_ID")
                            End If
                            WTable.Cell(ElementStartNumber, 3).Range.Text = Left(LZ_HzdRows.Item("intensity"), 1).ToUpper & Right(LZ_HzdRows.Item("intensity"), LZ_HzdRows.Item("intensity").ToString.Length - 1).ToLower
                            WTable.Cell(ElementStartNumber, 4).Range.Text = Left(LZ_HzdRows.Item("return_period"), 1).ToUpper & Right(LZ_HzdRows.Item("return_period"), LZ_HzdRows.Item("return_period").ToString.Length - 1).ToLower
                            WTable.Cell(ElementStartNumber, 5).Range.Text = LZ_HzdRows.Item("PopExposed") & " (" & Format(LZ_HzdRows.Item("PopExposed") * 100 / VPop, "0.#") & "%)"
                        End If
                    Next
                Next
            End With

            'Table 3 Information Table Number 3
            ElementStartNumber = 1
            WTable = MyDoc.Tables(3)
            oWord.Application.Selection.GoTo(Word.WdGoToItem.wdGoToTable, , , "1")
            With GeoDsetOrg
                For Each HRows As DataRow In .Tables("Hazard_Master").Select("hzd_type<>''", "ExportOrder")
                    ' Only hazards with a non-null settlement exposure get a row in table 3.
                    If VillageAdmin.Item(HRows.Item("hzd_type") & "_exposure") IsNot DBNull.Value Then
                        ElementStartNumber += 1
                        Application.DoEvents()
                        If ElementStartNumber > 2 Then WTable.Rows.Add()
                        WTable.Cell(ElementStartNumber, 1).Range.Text = HRows.Item("Hazard_Name")
                        WTable.Cell(ElementStartNumber, 2).Range.Text = Format(VillageAdmin.Item(HRows.Item("hzd_type") & "_exposure"), "0.####")
                        If ElementStartNumber = 2 Or HRows.Item("Hazard_Name") = "Multi Hazard" Then WTable.Cell(ElementStartNumber, 3).Range.Text = Format(VillageAdmin.Item("Susceptibility"), "0.##")
                        WTable.Cell(ElementStartNumber, 4).Range.Text = Format(VillageAdmin.Item(HRows.Item("hzd_type") & "_Coping_Capacity"), "0.##")
                        If ElementStartNumber = 2 Or HRows.Item("Hazard_Name") = "Multi Hazard" Then WTable.Cell(ElementStartNumber, 5).Range.Text = Format(VillageAdmin.Item("Adaptive_Capacity"), "0.##")
                        WTable.Cell(ElementStartNumber, 6).Range.Text = Format(VillageAdmin.Item(HRows.Item("hzd_type") & "_Vulnerability"), "0.##")
                        WTable.Cell(ElementStartNumber, 7).Range.Text = Format(VillageAdmin.Item(HRows.Item("hzd_type") & "_Risk"), "0.####")
                    End If
                Next
            End With
            For TColumns As Byte = 1 To WTable.Columns.Count
                WTable.Cell(WTable.Rows.Count, TColumns).Range.Font.Bold = True
                WTable.Cell(WTable.Rows.Count, TColumns).Shading.BackgroundPatternColor = Word.WdColor.wdColorGray125
            Next
            ' These merges extend the row 2 values of Susceptibility and Adaptive_Capacity down to
            ' the row before the last.
            WTable.Cell(2, 3).Merge(WTable.Cell(WTable.Rows.Count - 1, 3))
            WTable.Cell(2, 5).Merge(WTable.Cell(WTable.Rows.Count - 1, 5))


            'Table 4 Information Table Number 4
            ElementStartNumber = 3
            WTable = MyDoc.Tables(4)
            ' The FOCUS activities are chosen by the same DB_Management filter as in the other
            ' export.
            For Each FRows As DataRow In DBManageDset.Tables("DB_Management").Select("ValueField=" & True & " AND Activity_Type='FOCUS'", "")
                If OrgDset.Tables(FRows.Item("Tables")).Select("dorvomex_id=" & DORVOMEX_IDs)(0).Item(FRows.Item("Field_Name")) IsNot DBNull.Value AndAlso
                    UpdDset.Tables(FRows.Item("Tables")).Select("dorvomex_id=" & DORVOMEX_IDs)(0).Item(FRows.Item("Field_Name")) IsNot DBNull.Value Then
                    If OrgDset.Tables(FRows.Item("Tables")).Select("dorvomex_id=" & DORVOMEX_IDs)(0).Item(FRows.Item("Field_Name")) <> UpdDset.Tables(FRows.Item("Tables")).Select("dorvomex_id=" & DORVOMEX_IDs)(0).Item(FRows.Item("Field_Name")) Then
                        Dim NDset As DataSet = GetIndividualActivityRiskIndex(OrgDset, UpdDset, FRows.Item("Tables"), DORVOMEX_IDs, FRows.Item("Field_Name"))
                        If NDset.Tables("settlement").Select("dorvomex_id=" & DORVOMEX_IDs)(0).Item("mhz_Risk") <> OrgDset.Tables("settlement").Select("dorvomex_id=" & DORVOMEX_IDs)(0).Item("mhz_Risk") Then
                            ElementStartNumber += 1
                            Application.DoEvents()
                            WTable.Cell(ElementStartNumber, 1).Range.Text = FRows.Item("Activity_Name")
                            ' Column 2 is the change in mhz_Vulnerability, read from the row of
                            ' the activity's own table in the copy and in OrgDset. Column 3 is the
                            ' change in settlement mhz_Risk. Both are copy minus original, to
                            ' three decimals, so a risk of 0.600 falling to 0.575 shows "-0.025".
                            WTable.Cell(ElementStartNumber, 2).Range.Text = Format(NDset.Tables(FRows.Item("Tables")).Select("dorvomex_id=" & DORVOMEX_IDs)(0).Item("mhz_Vulnerability") - OrgDset.Tables(FRows.Item("Tables")).Select("dorvomex_id=" & DORVOMEX_IDs)(0).Item("mhz_Vulnerability"), "0.###")
                            WTable.Cell(ElementStartNumber, 3).Range.Text = Format(NDset.Tables("settlement").Select("dorvomex_id=" & DORVOMEX_IDs)(0).Item("mhz_Risk") - OrgDset.Tables("settlement").Select("dorvomex_id=" & DORVOMEX_IDs)(0).Item("mhz_Risk"), "0.###")
                            ' A row is appended after each activity, so after the loop the last
                            ' row is empty and becomes the Overall Outcome row.
                            WTable.Rows.Add()
                        End If
                    End If
                End If
            Next


            'Overall Outcome
            WTable.Cell(WTable.Rows.Count, 1).Range.Text = "Overall Outcome"
            ' The last row, labelled just above, is right-aligned in column 1 and then bolded and
            ' shaded across every column.
            WTable.Cell(WTable.Rows.Count, 1).Range.ParagraphFormat.Alignment = Word.WdParagraphAlignment.wdAlignParagraphRight

            For TColumns As Byte = 1 To WTable.Columns.Count
                WTable.Cell(WTable.Rows.Count, TColumns).Range.Font.Bold = True
                WTable.Cell(WTable.Rows.Count, TColumns).Shading.BackgroundPatternColor = Word.WdColor.wdColorGray125
            Next

            ' The expressions are copied before the overall change is read from UpdatedRow, so
            ' that row reflects the updated inputs.
            UpdDset.Tables("settlement").Columns("mhz_Coping_Capacity").Expression = OrgDset.Tables("settlement").Columns("mhz_Coping_Capacity").Expression
            UpdDset.Tables("settlement").Columns("mhz_Vulnerability").Expression = OrgDset.Tables("settlement").Columns("mhz_Vulnerability").Expression
            UpdDset.Tables("settlement").Columns("mhz_Risk").Expression = OrgDset.Tables("settlement").Columns("mhz_Risk").Expression

            WTable = MyDoc.Tables(4)
            ElementStartNumber = WTable.Rows.Count
            Application.DoEvents()
            ' The overall change is written into the last row as updated minus original, to two
            ' decimals.
            WTable.Cell(ElementStartNumber, 2).Range.Text = Format(UpdatedRow.Item("mhz_Vulnerability") - VillageAdmin.Item("mhz_Vulnerability"), "0.##")
            WTable.Cell(ElementStartNumber, 3).Range.Text = Format(UpdatedRow.Item("mhz_Risk") - VillageAdmin.Item("mhz_Risk"), "0.##")

            With MyDoc
                .Protect(Word.WdProtectionType.wdNoProtection)
                .WritePassword = ""
            End With
            oWord.Application.Selection.GoTo(Word.WdGoToItem.wdGoToPage, , , "0")
            MyDoc.Save()
            Application.DoEvents()
            ' The PDF takes the .docx path with ".docx" removed and ".pdf" added. It is written
            ' only when ExportToPDF is True, and OpenDocuments decides whether it opens once
            ' written.
            If ExportToPDF Then MyDoc.ExportAsFixedFormat(SavePath.Replace(".docx", "") & ".pdf", Word.WdExportFormat.wdExportFormatPDF, OpenDocuments, Word.WdExportOptimizeFor.wdExportOptimizeForOnScreen, Word.WdExportRange.wdExportAllDocument, 1, 1, Word.WdExportItem.wdExportDocumentContent, False, True, Word.WdExportCreateBookmarks.wdExportCreateNoBookmarks, True, True, False)
            MyDoc.Close()
            oWord.Quit()

            oWord = Nothing
        End With

        Return True
    End Function


    Private Function SetErrorInDataGridView(ByVal TypeOfInformation As String, ByVal Grid As DataGridView, ByVal ColumnName As String, ByVal RowIndex As Short, ByVal ErrMsg As String) As Boolean
        If Grid.EditMode = DataGridViewEditMode.EditProgrammatically Then
            Return False
        ElseIf (Grid.Columns(ColumnName).Visible) Then
            Grid.CurrentCell = Grid.Item(ColumnName, RowIndex)
            Grid.CurrentCell.ErrorText = ErrMsg
            Return True
        Else
            Grid.Item(ColumnName, RowIndex).ErrorText = ErrMsg
            Return True
        End If
    End Function
    ''' <summary>
    ''' Merges OrgDset into a new, empty data set, so the copy starts with the original rows. It
    ''' then sets ColumnName of the village's row in TableName to the value from UpdDset. Expression
    ''' columns in the copy that depend on that field are computed from it, so the caller can read a
    ''' risk index that differs from OrgDset's only through this one field. The assignment goes to
    ''' the copy's row, not to OrgDset's.
    ''' </summary>
    Public Function GetIndividualActivityRiskIndex(ByVal OrgDset As DataSet, ByVal UpdDset As DataSet, ByVal TableName As String, ByVal DORVOMEX_IDs As Integer, ByVal ColumnName As String) As DataSet
        Dim TDset As New DataSet("tDset")
        TDset.Merge(OrgDset)
        ' An expression column cannot be assigned. Clearing s5's Expression and ReadOnly turns it
        ' into a plain column in the copy, so the updated value can be stored in it.
        If ColumnName = "s5" Then
            TDset.Tables(TableName).Columns(ColumnName).Expression = ""
            TDset.Tables(TableName).Columns(ColumnName).ReadOnly = False
        End If
        ' Both lookups take the first row matching the id, so UpdDset needs a row for the same
        ' village in the same table.
        TDset.Tables(TableName).Select("dorvomex_id=" & DORVOMEX_IDs)(0).Item(ColumnName) = UpdDset.Tables(TableName).Select("dorvomex_id=" & DORVOMEX_IDs)(0).Item(ColumnName)
        Return TDset
    End Function
    ''' <summary>
    ''' Moves the application's Selection to the named bookmark, applies the bold and underline
    ''' settings, and types Values there. The text therefore goes into whichever document is active
    ''' in WordApp, which in the exports is the single document they opened. The result is True when
    ''' the calls complete.
    ''' </summary>
    Public Function FillBookMarkInMsWordFile(ByVal WordApp As Microsoft.Office.Interop.Word.Application, ByVal BookMarkName As String, ByVal Values As String, Optional ByVal ValuesBold As Boolean = False, Optional ByVal ValuesUnderline As Boolean = False) As Boolean
        WordApp.Application.Selection.GoTo(Word.WdGoToItem.wdGoToBookmark, , , BookMarkName)
        ' The font settings are applied to the Selection before typing so that the typed text
        ' takes them.
        WordApp.Application.Selection.Font.Bold = ValuesBold
        WordApp.Application.Selection.Font.Underline = ValuesUnderline
        WordApp.Application.Selection.TypeText(Values)

        Return True
    End Function
    ''' <summary>
    ''' Looks up a text code in MDset's named table, with the code quoted in the filter, and returns
    ''' ValueColumnName from the first match. There is no handler here, so when nothing matches,
    ''' TRows(0) raises to the caller.
    ''' </summary>
    Public Function GetValueByACode(ByVal TableName As String, ByVal ACode As String, ByVal CodeColumnName As String, ByVal ValueColumnName As String) As String
        Dim TRows As DataRow() = MDset.Tables(TableName).Select(CodeColumnName & "='" & ACode & "'")
        Application.DoEvents()
        Return TRows(0)(ValueColumnName)
    End Function
    ''' <summary>
    ''' Builds the filter as the column name, "=", and the unquoted integer, such as "NCode=2". It
    ''' returns the value column of the first matching row as text. No match or a missing column is
    ''' caught and gives "Err", and a null value gives an empty string. Because Code is an Integer,
    ''' a DBNull argument fails in the caller during conversion, before this function runs.
    ''' </summary>
    Public Function GetValueByCode(ByVal Table As DataTable, ByVal Code As Integer, ByVal CodeColumnName As String, ByVal ValueColumnName As String) As String
        Try
            Dim TRows As DataRow() = Table.Select(CodeColumnName & "=" & Code)
            Application.DoEvents()
            Return TRows(0)(ValueColumnName).ToString
        Catch ex As Exception
            Return "Err"
        End Try
    End Function
End Module
