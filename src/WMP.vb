' Imports weather observation workbooks from a folder into a local Access file, then copies them
' to the WeatherDB SQL database. ImportData picks the folder and country code and loads two
' class-level tables. It reads each .xlsx through ImportExcelXLS and has MergeTables turn every
' usable sheet row into a WMP row keyed by village and date. It then replaces the overlapping
' local rows and calls Upload_Data, which replaces the matching SQL rows. GenerateConStr is called
' with the Access file before local steps and with WeatherDB before SQL steps, and Upload_Data
' switches back to the Access file at its end.
Imports System.data.oledb
Imports System.IO

Public Class WMP
    ''' <summary>
    ''' Collects the imported rows; MergeTables adds to it, so ImportData must fill it first.
    ''' </summary>
    Dim wmpDT As DataTable = New DataTable
    ''' <summary>
    ''' Village master lookup that MergeTables uses to map a sheet to its DORVOMEX_ID and district.
    ''' </summary>
    Dim wmpMasterDT As DataTable = New DataTable
    ''' <summary>
    ''' An empty FolderPath opens a folder dialog and an empty Country opens a prompt; if no folder
    ''' is chosen the function ends without a Return and gives the Boolean default, False.
    ''' </summary>
    Public Function ImportData(FolderPath As String, ObservationDate As Date, Country As String) As Boolean
        Dim fd As FolderBrowserDialog = New FolderBrowserDialog()
        If FolderPath = "" Then
            fd.ShowNewFolderButton = True
            fd.RootFolder = Environment.SpecialFolder.MyComputer
            fd.ShowDialog()
            If Not String.IsNullOrEmpty(fd.SelectedPath) Then
                FolderPath = fd.SelectedPath
            End If
        End If
        If Country = "" Then
            Country = InputBox("Enter name of the country as you are referring data. i.e. AF=Afghanistan, PK=Pakistan and TJ=Tajikistan.", "Country Name")
        End If
        If Not String.IsNullOrEmpty(FolderPath) Then

            'Creating Empty Table 
            GenerateConStr(Application.StartupPath & "\caltetro.db", "Access")
            ' The id=0 filter is used to get the WMP columns; the rows come later from
            ' MergeTables.
            wmpDT = OpenDataTable("WMP", "Select * from WMP where id=0", Nothing)
            wmpMasterDT = OpenDataTable("WM_Vlg_Master", "Select * from WM_Vlg_Master", Nothing)
            'Get list of Excel files to process
            For Each file As String In Directory.GetFiles(FolderPath, "*.xlsx")
                ' With headers on, the first sheet row becomes column names, but MergeTables reads
                ' the data columns by position.
                Dim ds As DataSet = ImportExcelXLS(file, True)
                MergeTables(ds, Country, ObservationDate)
            Next
            If wmpDT.Rows.Count >= 1 Then
                ' Continues only when at least one merged row is dated on or after
                ' ObservationDate.
                If Not wmpDT.Select("Observation_Date>='" & ObservationDate & "'").Length < 1 Then
                    ' Marks every row Unchanged, so only the rows re-marked Added below are
                    ' pending inserts and earlier-dated rows are not written.
                    wmpDT.AcceptChanges()
                    ' Clears local rows whose DORVOMEX_ID starts with the country code, from
                    ' ObservationDate on, so a re-import replaces them instead of duplicating
                    ' them. Country must be the two-letter prefix to match.
                    Dim Qry = "DELETE * FROM WMP where Left(DORVOMEX_ID,2)='" & Replace(Country, "'", "''") & "' and Observation_Date>=#" & Format(ObservationDate, "dd/MMM/yyyy") & "#"
                    ' The delete must run before the insert at UpdateDataTable, or re-imported
                    ' rows would exist twice.
                    ExecuteQuery(Qry)
                    For Each dr As DataRow In wmpDT.Select("Observation_Date>='" & ObservationDate & "'")
                        dr.SetAdded()
                    Next
                    UpdateDataTable(wmpDT, "")
                    ' Reads back the slice just written to Access and sends it to SQL.
                    Upload_Data(ObservationDate, Country)
                End If
            End If
            ' Returns True even when no files or rows were found.
            Return True
        End If
    End Function
    ''' <summary>
    ''' Strips unit words and marks so a numeric reading remains. Replacements are case-sensitive
    ''' and run in order, so "calmly" goes before "calm", and "m/s" and "cm" go before the lone "m".
    ''' For example, "2,5cm" becomes "2.5cm" and then "2.5". "Calm" loses its "m" on the first line,
    ''' and the leftover "Cal" is removed on the second.
    ''' </summary>
    Public Function CleanInvalidValues(value As String) As String
        value = value.Replace("light", "").Replace("calmly", "").Replace("calm", "").Replace("m/s", "").Replace(",", ".").Replace("`", "").Replace("m/", "").Replace("cm", "").Replace("m", "").Replace("/", "").Trim
        value = value.Replace("Calm", "").Replace("Cal", "").Replace("?", "").Replace("STARTED", "").Trim
        Return value.Replace("NIL", "").Trim
    End Function
    Public Function Upload_Data(ObservationDate As Date, Country As String) As Boolean
        Dim SourceDs As DataSet = New DataSet
        GenerateConStr(Application.StartupPath & "\caltetro.db", "Access")
        ' Selects the same country prefix and date range that ImportData just replaced in Access.
        Dim SqlStr As String = "Select * from WMP where Left(DORVOMEX_ID,2)='" & Replace(Country, "'", "''") & "' and Observation_Date>=#" & Format(ObservationDate, "dd/MMM/yyyy") & "#"
        OpenDataSet("WMP_Source", SqlStr, SourceDs)
        If SourceDs.Tables("WMP_Source").Rows.Count <> 0 Then
            Dim drArr As DataRow() = Nothing
            GenerateConStr("WeatherDB", "SQL")

            ' Joins the quote-escaped Global_IDs with "','" so that wrapping them in ('...') gives
            ' an IN list, e.g. A_1 and B_2 become ('A_1','B_2').
            Dim Delid = String.Join("','", SourceDs.Tables("WMP_Source").AsEnumerable().Select(Function(row) row.Item("Global_ID").ToString.Replace("'", "''")).ToArray)
            ' This lookup only decides whether the delete below runs.
            OpenDataSet("WMP_Dest", "Select Global_ID from WMP where Global_ID in ('" & Delid & "')", SourceDs)
            If SourceDs.Tables("WMP_Dest").Rows.Count >= 1 Then
                ' Removes SQL rows with the same Global_ID, so a re-upload replaces rows instead
                ' of duplicating them.
                ExecuteQuery("Delete from WMP WHERE Global_ID in ('" & Delid & "')")
            End If

            ' Rows without a Global_ID are not uploaded; the rest are sorted by Global_ID, which
            ' sets the order in which new IDs are given.
            drArr = SourceDs.Tables("WMP_Source").Select("Global_ID is not null", "Global_ID")
            ' IDs count up from this value: if it is 500, three rows get 500, 501 and 502.
            Dim NewID_Start As Long = GetNextAutoNo("WMP", "ID", "")
            ' Dropping the key keeps reassigned IDs from breaking the table's uniqueness rule
            ' while they are changed.
            SourceDs.Tables("WMP_Source").PrimaryKey = Nothing
            For Each dr As DataRow In drArr
                dr("ID") = NewID_Start
                ' SetAdded only works on an Unchanged row, and setting ID made the row Modified,
                ' so AcceptChanges must come first.
                dr.AcceptChanges()
                dr.SetAdded()
                NewID_Start += 1
            Next
            ' The table is renamed to the destination table's name before the update.
            SourceDs.Tables("WMP_Source").TableName = "WMP"
            UpdateDataTable(SourceDs.Tables("WMP"), "")
            GenerateConStr(Application.StartupPath & "\caltetro.db", "Access")


        End If

    End Function
    Public Function MergeTables(tDset As DataSet, CountryName As String, Observation_Date As Date) As DataTable
        Try
            For Each dt As DataTable In tDset.Tables
                ' Sheets with fewer than 12 columns are skipped, since columns 0 to 11 are read by
                ' position.
                If dt.Columns.Count >= 12 Then
                    For Each dr As DataRow In dt.Rows
                        ' Tests whether the first cell is a substring of the label text, so
                        ' "Date", "Instrument", "ALERT THRESHOLDS" and blank cells (an empty
                        ' string is contained in any string) all skip the row.
                        If Not ("Instrument,Date,ALERT THRESHOLDS".ToUpper.Contains(dr.Item(0).ToString.ToUpper)) Then

                            ' Columns 1 to 4 must all hold values, or the row is skipped.
                            If Not (dr.Item(1) Is DBNull.Value) And Not (dr.Item(2) Is DBNull.Value) And Not (dr.Item(3) Is DBNull.Value) And Not (dr.Item(4) Is DBNull.Value) Then
                                Dim NewRow As DataRow = wmpDT.NewRow()
                                ' The key is country, a dash and the sheet name without "$",
                                ' quotes or "WMP", e.g. PK and sheet Village1$ give PK-Village1.
                                If wmpMasterDT.Select("ctr_vlg='" & CountryName.Trim & "-" & dt.TableName.Replace("$", "").Replace("'", "").Replace("WMP", "").Trim & "'").Length >= 1 Then
                                    NewRow("dorvomex_id") = wmpMasterDT.Select("ctr_vlg='" & CountryName.Trim & "-" & dt.TableName.Replace("$", "").Replace("'", "").Replace("WMP", "").Trim & "'")(0).Item("DORVOMEX_ID")
                                    NewRow("District_Name") = wmpMasterDT.Select("ctr_vlg='" & CountryName.Trim & "-" & dt.TableName.Replace("$", "").Replace("'", "").Replace("WMP", "").Trim & "'")(0).Item("District")
                                Else
                                    ' Without a master match, the key itself becomes the
                                    ' dorvomex_id and the district is left empty.
                                    NewRow("dorvomex_id") = CountryName.Trim() & "-" & dt.TableName.Replace("$", "").Replace("'", "").Replace("WMP", "").Trim
                                    NewRow("District_Name") = ""
                                End If
                                NewRow("Observation_Date") = dr.Item(0)
                                ' Only a trimmed, case-insensitive YES gives "Yes"; blanks and any
                                ' other text give "No".
                                NewRow("avalanche_occurs") = IIf(dr.Item(1).ToString.ToUpper.Trim = "YES", "Yes", "No")
                                NewRow("snow_depth") = CleanInvalidValues(dr.Item(3))
                                ' Snowfall stays null when the cleaned text contains NO, e.g. "No
                                ' snow".
                                If Not dr.Item(2) Is DBNull.Value AndAlso (Not CleanInvalidValues(dr.Item(2)).ToUpper.Contains("NO")) Then
                                    NewRow("snowfall_amount") = CleanInvalidValues(dr.Item(2))
                                End If
                                NewRow("is_snowfall_rate_greater") = IIf(dr.Item(4).ToString.ToUpper.Trim = "YES", "Yes", "No")
                                If Not dr.Item(5) Is DBNull.Value AndAlso Not String.IsNullOrWhiteSpace(CleanInvalidValues(dr.Item(5))) Then
                                    ' Fixes letter O typed for zero: "1O,5 m/s" is cleaned to
                                    ' "1O.5" and then becomes "10.5".
                                    NewRow("wind_speed") = CleanInvalidValues(dr.Item(5)).Replace("O", "0").Replace("..", ".").Replace(" ", "")
                                End If
                                NewRow("wind_direction") = dr.Item(6)
                                If Not dr.Item(7) Is DBNull.Value AndAlso Not String.IsNullOrWhiteSpace(CleanInvalidValues(dr.Item(7))) Then
                                    NewRow("max_temperature") = CleanInvalidValues(dr.Item(7))
                                End If
                                NewRow("min_temperature") = dr.Item(8)
                                NewRow("freezing_mountain_top") = IIf(dr.Item(9).ToString.ToUpper.Trim = "YES", "Yes", "No")
                                NewRow("did_it_rain") = IIf(dr.Item(10).ToString.ToUpper.Trim = "YES", "Yes", "No")
                                If Not dr.Item(11) Is DBNull.Value AndAlso Not String.IsNullOrWhiteSpace(CleanInvalidValues(dr.Item(11))) AndAlso Not CleanInvalidValues(dr.Item(11)).ToUpper.Contains("{}") Then
                                    Dim rainfall_amount = CleanInvalidValues(dr.Item(11)).Replace("N", ".").Replace(" ", ".").Replace("o", "").Replace("<", "").Replace("N.rainfall", "").Replace("..rainfall", "").Trim
                                    ' A lone "." left after the replacements counts as empty, and
                                    ' empty is stored as 0; e.g. "N" becomes "." and then 0.
                                    rainfall_amount = IIf(rainfall_amount = ".", "", rainfall_amount)
                                    NewRow("rainfall_amount") = IIf(Not String.IsNullOrEmpty(rainfall_amount), rainfall_amount, 0)
                                End If
                                NewRow("Entry_Date") = NewRow("Observation_Date")
                                NewRow("Entry_By") = "IMPORTUSER"
                                NewRow("Modify_Date") = DBNull.Value
                                NewRow("Modify_By") = DBNull.Value
                                NewRow("Remarks_CountryTeam") = DBNull.Value
                                NewRow("Remarks_Consultant") = DBNull.Value
                                ' Village plus date makes the key that Upload_Data uses to find
                                ' and replace rows in SQL.
                                NewRow("Global_ID") = NewRow("dorvomex_id") & "_" & ConvertDateToLong(NewRow("Observation_Date"))

                                wmpDT.Rows.Add(NewRow)
                            End If
                        End If
                    Next
                End If
            Next
            ' Returns the shared table, which holds rows from every file merged so far, not only
            ' this DataSet's.
            Return wmpDT
        Catch ex As Exception
            ' The error goes on to ImportData's caller, so the rows merged before it are not
            ' uploaded.
            Throw
        End Try

    End Function
    Public Shared Function ImportExcelXLS(ByVal FileName As String, ByVal hasHeaders As Boolean) As DataSet
        Dim HDR As String = If(hasHeaders, "Yes", "No")
        Dim strConn As String
        ' The extension picks ACE for .xlsx and Jet otherwise; a name with no dot makes
        ' Substring(-1) throw.
        If FileName.Substring(FileName.LastIndexOf("."c)).ToLower() = ".xlsx" Then
            strConn = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & FileName & ";Extended Properties=""Excel 12.0;HDR=" & HDR & ";IMEX=0"""
        Else
            strConn = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FileName & ";Extended Properties=""Excel 8.0;HDR=" & HDR & ";IMEX=0"""
        End If
        Dim ds As DataSet = New DataSet()
        Using conn As OleDb.OleDbConnection = New OleDb.OleDbConnection(strConn)
            conn.Open()
            ' The TABLE restriction lists the workbook's sheets and named ranges as tables.
            Dim schemaTable As DataTable = conn.GetOleDbSchemaTable(OleDb.OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})
            For Each schemaRow As DataRow In schemaTable.Rows
                Dim sheet As String = schemaRow("TABLE_NAME").ToString()
                ' Names ending in "_" are not read.
                If Not sheet.EndsWith("_") Then
                    Try
                        ' Sheets whose name contains this text are not read.
                        If Not sheet.Contains("La''l$'") Then
                            Dim cmd As OleDb.OleDbCommand = New OleDb.OleDbCommand("SELECT * FROM [" & sheet & "]", conn)
                            cmd.CommandType = CommandType.Text
                            Dim outputTable As DataTable = New DataTable(sheet)
                            ' The table is named after the sheet, with its "$" and quotes, which
                            ' MergeTables strips when building the village key.
                            ds.Tables.Add(outputTable)
                            Call New OleDb.OleDbDataAdapter(cmd).Fill(outputTable)
                        Else

                        End If

                    Catch ex As Exception
                        ' Adds the sheet and file names to the message and keeps the first error
                        ' as the inner exception.
                        Throw New Exception(ex.Message + String.Format("Sheet:{0}.File:F{1}", sheet, FileName), ex)
                    End Try
                End If
            Next
        End Using
        Return ds
    End Function

End Class
