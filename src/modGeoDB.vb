' Reads tables from an Esri file geodatabase into ADO.NET DataTables, writes DataTable rows back
' into geodatabase tables, and binds tables to Windows Forms grids. CreateDataTableFromGeoDB
' builds columns from the geodatabase field list and passes the empty table to
' FillDataIntoDataTableFromGeoDB, which searches the geodatabase table and copies each row.
' AddDataIntoDataset_FromGeoDB wraps both for a named table and adds the result to a DataSet,
' while StoreDataInGeoDB replaces the rows that a where clause picks. Module-level DataSets hold
' the data these calls share with the rest of the program, and GetPreviousVersionDataset reloads
' GeoDsetPre from a file the user picks. Application.DoEvents runs inside the long loops so the
' form keeps repainting and progress bars move.
Imports Esri.FileGDB
Imports System.Windows.Forms
Module modGeoDB
    ''' <summary>
    ''' No instance is created here, so this stays Nothing until assigned;
    ''' update_DsetForFocusIntervention reads its DB_Management table and needs it set first.
    ''' </summary>
    Public DBManageDset As DataSet
    ''' <summary>
    ''' Add_Rows_Into_DBManagement adds columns to a table of this DataSet, so that table must
    ''' already be here when it is called.
    ''' </summary>
    Public GeoDsetOrg As New DataSet("GeoDsetOrg")
    Public GeoDsetUpd As New DataSet("GeoDsetUpd")
    ''' <summary>
    ''' GetPreviousVersionDataset replaces this whole DataSet rather than merging into it.
    ''' </summary>
    Public GeoDsetPre As New DataSet("GeoDsetPre")
    Public DsetValidation As New DataSet("DsetValidation")
    Public GeoDBPath As String = String.Empty
    Public GeoDsetPath As String = String.Empty
    Public MainDset As New DataSet
    Public VisibleAllColumns As Boolean
    Public GeoDBMode As Boolean
    Public SelectedVLGs As String
    ''' <summary>
    ''' Opens both the .caltetro file the user picks and the saved dataset that file points to.
    ''' </summary>
    Public CALTETRO_File_Password As String = "CALTETRO_2014"

    Public Function CreateDataTableFromGeoDB(ByVal GeoTable As Table, ByVal TableName As String, Optional ByVal SubFieldsName As String = "*", Optional ByVal Criteria$ = "", Optional ByVal pBar As ProgressBar = Nothing) As DataTable
        'This function will create a the new data table according to given parameters
        Application.DoEvents()
        'Create Data table
        Dim dtTable As New DataTable(TableName)
        Dim Count As Integer
        'Read all columns from GeoDatabase
        For Count = 0 To GeoTable.FieldInformation.Count - 1
            ' A field is kept when its name appears anywhere in the upper-cased list text, so
            ' "NAME,AREA" keeps NAME and AREA and also any field such as AREA2 only if its whole
            ' name occurs in the text; "*" keeps every field.
            If SubFieldsName = "*" Or SubFieldsName.ToUpper.Contains(GeoTable.FieldInformation.GetFieldName(Count).ToUpper) Then
                'Create new column
                Dim ColmI As New DataColumn
                'Give name to this created column
                ColmI.ColumnName = GeoTable.FieldInformation.GetFieldName(Count)
                ' Tracks whether one of the known field types matched, so every other type, such
                ' as Single or Blob, falls through to String below.
                Dim DataTypeAssign As Boolean = False
                'Now assign properties to this column
                Select Case GeoTable.FieldInformation.GetFieldType(Count)
                    Case FieldType.esriFieldTypeGlobalID
                        ' A GlobalID holds GUID text that the geodatabase assigns, so it is neither a
                        ' number nor counted here.
                        ColmI.DataType = GetType(String)
                        DataTypeAssign = True
                    Case FieldType.esriFieldTypeOID
                        ColmI.DataType = GetType(Long)
                        DataTypeAssign = True
                    Case FieldType.esriFieldTypeDate
                        ColmI.DataType = GetType(Date)
                        DataTypeAssign = True
                    Case FieldType.esriFieldTypeInteger
                        ColmI.DataType = GetType(Integer)
                        DataTypeAssign = True
                    Case FieldType.esriFieldTypeSmallInteger
                        ColmI.DataType = GetType(Short)
                        DataTypeAssign = True
                    Case FieldType.esriFieldTypeDouble
                        ColmI.DataType = GetType(Double)
                        DataTypeAssign = True
                    Case FieldType.esriFieldTypeGeometry
                        ' Geometry columns hold the raw shape buffer bytes; point geometries are
                        ' later written to LatY and LongX columns instead.
                        ColmI.DataType = GetType(Byte())
                        DataTypeAssign = True
                    Case FieldType.esriFieldTypeString
                        ColmI.DataType = GetType(String)
                        DataTypeAssign = True
                End Select
                If DataTypeAssign = False Then
                    ColmI.DataType = GetType(String)
                End If

                dtTable.Columns.Add(ColmI)
                Application.DoEvents()
            End If
        Next
        'Now fill this table with data
        dtTable = FillDataIntoDataTableFromGeoDB(GeoTable, dtTable, SubFieldsName, Criteria, pBar)
        Return dtTable
    End Function
    ''' <summary>
    ''' Appends two Double columns named Lat and Long to the table passed in and returns that same
    ''' table; these names differ from the LatY and LongX columns that
    ''' FillDataIntoDataTableFromGeoDB adds.
    ''' </summary>
    Public Function AddGeometryFields(ByVal DT As DataTable) As DataTable
        Dim ColmI As New DataColumn
        'Give name to this created column
        ColmI.ColumnName = "Lat"
        ColmI.DataType = GetType(Double)
        DT.Columns.Add(ColmI)
        ColmI = New DataColumn
        'Give name to this created column
        ColmI.ColumnName = "Long"
        ColmI.DataType = GetType(Double)
        DT.Columns.Add(ColmI)

        Return DT
    End Function
    Public Function GetPreviousVersionDataset$()
        Dim FilePath$ = String.Empty
        ' If the user answers No or cancels the dialog, FilePath stays empty and GeoDsetPre is
        ' left as it was.
        If MessageBox.Show("Do you want to include previous verison .caltetro file for comparision between dataset?", "Question", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            Dim ofd As New OpenFileDialog()
            ofd.Filter = "Hazard, Vulnerability and Risk Assessment(*.caltetro)|*.caltetro"
            ofd.InitialDirectory = Application.StartupPath
            If ofd.ShowDialog = DialogResult.OK Then
                Dim dset As New DataSet()
                dset = DsetProtect.Open_XML_File(ofd.FileName, CALTETRO_File_Password)
                ' The .caltetro file holds only a reference: the "OrgData" value of its first row is
                ' the path of the saved dataset, which is then opened with the same password.
                FilePath = dset.Tables(0).Rows(0).Item("OrgData")

                'Reset GeoDsetPre, this dataset is used to compare changes between different datasets
                GeoDsetPre = New DataSet("GeoDsetPre")
                GeoDsetPre = DsetProtect.Deserialize(FilePath, CALTETRO_File_Password)

                ofd.FileName = ""
            End If
        End If
        ' Returns the path read from the OrgData value, not the path of the .caltetro file the
        ' user chose.
        Return FilePath
    End Function
    Public Function FillDataIntoDataTableFromGeoDB(ByVal GeoTable As Table, ByVal Data_Table As DataTable, Optional ByVal SubFieldsName As String = "*", Optional ByVal Criteria$ = "", Optional ByVal pBar As ProgressBar = Nothing) As DataTable
        Try
            ' The row count for the progress bar comes from a search over all fields with the same
            ' criteria but no envelope.
            Dim TotalCount As Integer = GeoTable.Search("*", Criteria, RowInstance.RowInstanceRecycling).Count
            Dim Counter As Integer = 0
            ' Existing rows are removed, so calling this again on a filled table reloads it rather
            ' than adding duplicates.
            Data_Table.Clear()
            Dim ev As New Envelope
            ev.xMin = 0.0
            ev.yMin = 0.0
            ev.xMax = 180
            ev.yMax = 90
            Dim gdb As New Geodatabase.GeoDBClass
            Dim Row_Collections As RowCollection
            ' Only the table named settlement is searched without a spatial filter; every other
            ' table is limited to rows that intersect the envelope built above.
            If Data_Table.TableName = "settlement" Then
                Row_Collections = GeoTable.Search(SubFieldsName, Criteria, RowInstance.RowInstanceRecycling)
            Else
                Row_Collections = GeoTable.Search(SubFieldsName, Criteria, ev, RowInstance.RowInstanceRecycling)
            End If

            For Each Row_I As Row In Row_Collections
                Dim CurrentDataRow As DataRow = Data_Table.NewRow
                Counter += 1

                ' The percentage is a Double rounded on assignment, e.g. row 1 of 3 gives 33.33
                ' and sets 33, and row 3 of 3 sets 100.
                If pBar IsNot Nothing Then pBar.Value = Counter * 100 / TotalCount
                Application.DoEvents()

                For ColumnCount As Integer = 0 To Row_I.FieldInformation.Count - 1
                    Dim FieldName As String = Row_I.FieldInformation.GetFieldName(ColumnCount)
                    If Row_I.FieldInformation.GetFieldType(ColumnCount) <> Esri.FileGDB.FieldType.esriFieldTypeGeometry Then
                        ' Null values leave the column at DBNull, and fields that have no column
                        ' in the table are skipped.
                        If Not Row_I.IsNull(FieldName) And Data_Table.Columns.Contains(FieldName) Then
                            CurrentDataRow(FieldName) = Row_I(FieldName)
                        End If
                    Else
                        If Row_I.GetGeometry.geometryType = Esri.FileGDB.GeometryType.esriGeometryPoint Then
                            Dim LatLong() As String
                            ' The LatY and LongX columns are added on the first point row only, so
                            ' every later row already has them.
                            If Data_Table.Columns("LatY") Is Nothing Then
                                DCommon.AddField_InDataSet(Data_Table, "LatY", "System.Double", 0, "")
                                DCommon.AddField_InDataSet(Data_Table, "LongX", "System.Double", 0, "")
                            End If
                            ' The text is split on commas, with its first part stored as LongX and
                            ' its second as LatY.
                            LatLong = gdb.GetLatLong(Row_I).Split(",")
                            CurrentDataRow("LatY") = LatLong(1)
                            CurrentDataRow("LongX") = LatLong(0)
                        Else
                            ' Non-point shapes keep their raw shape buffer in the column named
                            ' after the geometry field.
                            CurrentDataRow(FieldName) = Row_I.GetGeometry.shapeBuffer
                        End If
                    End If
                Next
                Data_Table.Rows.Add(CurrentDataRow)
            Next
            Return Data_Table
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' The caller has no table to add, so the error goes on to it.
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Returns True once the replacement is done; returns False after showing a message for a
    ''' FileGDBException or DataException, while any other exception goes on to the caller.
    ''' </summary>
    Public Function StoreDataInGeoDB(ByVal GeoDT As Table, ByVal DT As DataTable, ByVal Activity_Zone_ID As String, Optional ByVal pBar As ProgressBar = Nothing) As Boolean
        'This function will store a DataTable into a Geodatabase Table
        Try
            ' Every row of DT is made into a new row first. Only then are the rows matching the
            ' Activity_Zone_ID where clause deleted and the new rows inserted, so the rows for that
            ' criteria are replaced rather than updated, and a failure while making them keeps them.
            Dim NewRows As New List(Of Row)
            If pBar IsNot Nothing Then
                pBar.Value = 0
                pBar.Visible = True
            End If
            Dim Total As Integer
            ' A Nothing table returns False before any geodatabase row is made or deleted, leaving
            ' the progress bar visible at zero.
            If DT Is Nothing Then
                Return False
            Else
                Total = DT.Rows.Count
            End If
            Dim Count As Integer = 0
            For Each DR As DataRow In DT.Rows
                Count += 1
                If pBar IsNot Nothing Then pBar.Value = Count * 100 / Total
                Application.DoEvents()
                Dim GRow As Row = GeoDT.CreateRowObject
                For IC As Integer = 0 To DT.Columns.Count - 1
                    ' Each DataTable column name is taken to end in an underscore: "Name_" gives
                    ' the field name "Name", which is then read back from the row as "Name_".
                    Dim ColumnName As String = DT.Columns(IC).ColumnName.Substring(0, DT.Columns(IC).ColumnName.Length - 1)
                    Application.DoEvents()
                    If DR(ColumnName & "_") IsNot DBNull.Value Then
                        ' Field types with no case here, such as OID, GlobalID or Geometry, are
                        ' left unset on the new row.
                        Select Case GRow.FieldInformation.GetFieldType(ColumnName)
                            Case FieldType.esriFieldTypeDate
                                GRow.SetDate(ColumnName, DR(ColumnName & "_"))
                            Case FieldType.esriFieldTypeInteger
                                GRow.SetInteger(ColumnName, DR(ColumnName & "_"))
                            Case FieldType.esriFieldTypeString
                                GRow.SetString(ColumnName, DR(ColumnName & "_"))
                            Case FieldType.esriFieldTypeSmallInteger
                                GRow.SetShort(ColumnName, DR(ColumnName & "_"))
                            Case FieldType.esriFieldTypeDouble
                                GRow.SetDouble(ColumnName, DR(ColumnName & "_"))
                            Case FieldType.esriFieldTypeSingle
                                GRow.SetFloat(ColumnName, DR(ColumnName & "_"))
                        End Select
                    End If
                Next
                NewRows.Add(GRow)
            Next
            ' Activity_Zone_ID is passed as the where clause, so it must be valid criteria text
            ' for the geodatabase table.
            For Each GDBRow As Row In GeoDT.Search("*", Activity_Zone_ID, RowInstance.RowInstanceRecycling)
                GeoDT.Delete(GDBRow)
            Next
            For Each GRow As Row In NewRows
                GeoDT.Insert(GRow)
            Next
            Return True
        Catch ex As FileGDBException
            MessageBox.Show(ex.Message & " - " & ex.ErrorCode, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Catch ex As DataException
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Opens the named geodatabase table, converts it with CreateDataTableFromGeoDB, closes it, and
    ''' adds the resulting DataTable to the DataSet passed in, which is also returned.
    ''' </summary>
    Public Function AddDataIntoDataset_FromGeoDB(ByVal tGeoDB As Esri.FileGDB.Geodatabase, ByVal GeoDBTableName As String, ByVal tGeoDset As DataSet, Optional ByVal SubFieldsName As String = "*", Optional ByVal Criteria$ = "", Optional ByVal pBar As ProgressBar = Nothing) As DataSet
        Dim tDT As New DataTable
        Dim GeoT As Table = tGeoDB.OpenTable(GeoDBTableName)
        ' Any doubled backslash is removed from the name used for the DataTable; the geodatabase
        ' table is still opened under the name as given.
        tDT = CreateDataTableFromGeoDB(GeoT, GeoDBTableName.Replace("\\", ""), SubFieldsName, Criteria, pBar)
        GeoT.Close()
        ' Adding a table whose name already exists in the DataSet raises an exception, so each
        ' table name can be loaded into a DataSet only once.
        tGeoDset.Tables.Add(tDT)
        Return tGeoDset
    End Function
    ''' <summary>
    ''' Tests whether a table or feature class exists by opening and closing it: a FileGDBException
    ''' means not found and returns False without a message.
    ''' </summary>
    Public Function Check_FeatureClass_Table(ByVal tGeoDB As Esri.FileGDB.Geodatabase, ByVal GeoDBTableName As String) As Boolean
        Try
            Dim GeoT As Table = tGeoDB.OpenTable(GeoDBTableName)
            GeoT.Close()
            Return True
        Catch ex As FileGDBException
            Return False
        Catch ex1 As DataException
            MessageBox.Show(ex1.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Counts every call to Add_Rows_Into_DBManagement for the lifetime of the program, since
    ''' nothing in this module resets it.
    ''' </summary>
    Dim DisplayOrder As Short = 0

    ''' <summary>
    ''' Binds the table's DefaultView, so the grid follows that view's sort and filter; if the
    ''' DataSet has no table of that name, the grid keeps its old source, and True is returned
    ''' either way.
    ''' </summary>
    Public Function FillGrid_WithCheck(ByVal Dset As DataSet, ByVal TableName As String, ByVal Gride As System.Windows.Forms.DataGridView, ByVal SortColumn As String, Optional ByVal SortOrder As System.ComponentModel.ListSortDirection = System.ComponentModel.ListSortDirection.Ascending) As Boolean
        'This function is used to fill a DataGridView
        Application.DoEvents()
        If Dset.Tables(TableName) IsNot Nothing Then
            Gride.DataSource = Dset.Tables(TableName).DefaultView
            Application.DoEvents()
        End If
        Return True
    End Function
    Public Function FillGrid_UsingBindingSource(ByVal DataSource As BindingSource, ByVal Gride As System.Windows.Forms.DataGridView, ByVal SortColumn As String, Optional ByVal SortOrder As System.ComponentModel.ListSortDirection = System.ComponentModel.ListSortDirection.Ascending) As Boolean
        'This function is used to fill a DataGridView
        Application.DoEvents()
        If DataSource IsNot Nothing Then
            Gride.DataSource = DataSource
            Application.DoEvents()
        End If
        Return True
    End Function
    Public Function FillGrid_WithCheck(ByVal dt As DataTable, ByVal Gride As System.Windows.Forms.DataGridView, ByVal SortColumn As String, Optional ByVal SortOrder As System.ComponentModel.ListSortDirection = System.ComponentModel.ListSortDirection.Ascending) As Boolean
        'This function is used to fill a DataGridView
        Application.DoEvents()
        If dt IsNot Nothing Then
            Gride.DataSource = dt.DefaultView
            Application.DoEvents()
        End If
        Return True
    End Function
    ''' <summary>
    ''' Codes match case-sensitively, so "eqk" gives "Earthquake" while "EQK" or any unknown code
    ''' gives an empty string.
    ''' </summary>
    Public Function GetHazardName(ByVal hzd_type As String) As String
        Select Case hzd_type
            Case "cyc"
                Return "Cyclone"
            Case "tsu"
                Return "Tsunami"
            Case "fld"
                Return "Flood"
            Case "cun"
                Return "Civil Unrest"
            Case "ava"
                Return "Avalanches"
            Case "dbf"
                Return "Debris Flow"
            Case "flf"
                Return "Flash Flood"
            Case "rem"
                Return "Remote Geohazard"
            Case "rkf"
                Return "Rockfall"
            Case "eqk"
                Return "Earthquake"
            Case "bnk"
                Return "Bank Erosion"
            Case "ufl"
                Return "Underground Flooding"
            Case "mhz"
                Return "Multi Hazard"
            Case "lds"
                Return "Landslide"
            Case "drg"
                Return "Drought"
            Case "fir"
                Return "Fire"
            Case Else
                Return ""
        End Select
    End Function
    Public Function Add_Rows_Into_DBManagement(ByVal tDT As DataTable, ByVal Tables As String, ByVal Field_Name As String, ByVal DataType As String, ByVal Display_Name As String, ByVal Caption As String, ByVal Read_Only As String, ByVal TrigerField As String, ByVal ExecuteScript As String) As Boolean
        DisplayOrder += 1
        With tDT
            Dim drNew As DataRow = .NewRow()
            drNew("Tables") = Tables
            drNew("Field_Name") = Field_Name
            drNew("Display_Name") = Display_Name
            drNew("Caption") = Caption
            drNew("ReadOnly") = Read_Only
            drNew("TrigerField") = TrigerField
            drNew("ExecuteScript") = ExecuteScript
            drNew("DataType") = DataType
            ' The counter is padded to at least three digits: the first call gives "XX001" and the
            ' twelfth gives "XX012", while 1000 gives "XX1000".
            drNew("DisplayOrder") = "XX" & Format(DisplayOrder, "000")
            tDT.Rows.Add(drNew)
        End With
        ' The new field is also added to the matching table in GeoDsetOrg, so Tables must name a
        ' table that exists there.
        Call DCommon.AddField_InDataSet(GeoDsetOrg.Tables(Tables), Field_Name, DataType, "", "")
        Return True
    End Function
    ''' <summary>
    ''' Applies each FOCUS rule with a PositiveValue from DB_Management to every Activity_Zone row:
    ''' for example, a rule with Field_Name X and PositiveValue 1 sets X to 1 wherever X holds some
    ''' other value.
    ''' </summary>
    Public Function update_DsetForFocusIntervention(ByVal dsetForUpdate As DataSet) As DataSet
        For Each Row As DataRow In modGeoDB.DBManageDset.Tables("DB_Management").Select("PositiveValue is not null and Activity_Type='FOCUS'")

            For Each tr As DataRow In dsetForUpdate.Tables("Activity_Zone").Rows
                Application.DoEvents()
                ' Rows where the field is null stay null; only fields that already hold a value
                ' are overwritten.
                If tr.Item(Row.Item("Field_Name")) IsNot DBNull.Value Then
                    Application.DoEvents()

                    If tr.Item(Row.Item("Field_Name")) <> Row.Item("PositiveValue") And Row.Item("Activity_Type") = "FOCUS" Then
                        Application.DoEvents()
                        tr.Item(Row.Item("Field_Name")) = Row.Item("PositiveValue")

                    End If
                End If
            Next
        Next
        ' The DataSet passed in is changed in place and returned as the same object.
        Return dsetForUpdate
    End Function

End Module
