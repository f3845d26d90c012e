' Builds the hazard, vulnerability and risk dataset in one of two ways: by importing a file
' geodatabase, or by opening a saved .caltetro file. On import, btnLoadDB_Click reads the
' geodatabase tables into GeoDsetOrg and writes them into the local database. It then reads them
' back through that database's queries and attaches computed columns, whose expressions
' Add_Data_Into_DBManagement registers as DB_Management rows. Those expressions name the relations
' set_az, set_lz and az_lz, so the relations must exist before the columns are attached, and
' Activity_Zone columns must exist before the Living_Zone and settlement columns that read them.
' Save_Dataset serializes four parts into one file with CALTETRO_File_Password: the original data,
' an updated copy, previous-version data and the master tables. The open path restores the same
' four parts into the module-level datasets the rest of the program shares.
Imports System.IO
Imports System.Reflection
Imports Esri.FileGDB
Public Class frmDBSelection
    ''' <summary>
    ''' Set in btnLoadDB_Click and read by UpdateDomain_Values while the import runs. That handler's
    ''' Finally block closes it and sets it back to Nothing.
    ''' </summary>
    Dim GeoDB As Geodatabase
    ''' <summary>
    ''' Set to the MDI parent when the form loads. It is Nothing if the form is not shown as an MDI
    ''' child.
    ''' </summary>
    Dim FrmMeMdi As FrmMain
    ''' <summary>
    ''' Becomes True once DsetValidation holds a copy of the imported tables. From then on the Catch
    ''' block tells the user that the validation tool can still run.
    ''' </summary>
    Private IsDataValidationPossible As Boolean = False
    ''' <summary>
    ''' Runs one of two paths: the full geodatabase import when rbGeoDB is checked, or opening a
    ''' saved file when rbOLD_DB is checked. An exception in either path lands in the single Catch,
    ''' which reports it and hides the form. The Finally block releases GeoDB in every case.
    ''' </summary>
    Private Sub btnLoadDB_Click(sender As Object, e As EventArgs) Handles btnLoadDB.Click
        Try
            ProBar.Value = 0
            ProBar.Visible = True
            ' Both datasets are recreated on every click, so tables left from an earlier run
            ' cannot clash by name with the tables added below.
            GeoDsetOrg = New DataSet
            DBManageDset = New DataSet
            VisibleAllColumns = True
            ProBar.Value += 5

            If rbGeoDB.Checked = True Then
                fldBrowse.ShowNewFolderButton = True
                fldBrowse.RootFolder = System.Environment.SpecialFolder.MyComputer
                ' This only sets where the folder dialog starts; the user may choose any folder.
                fldBrowse.SelectedPath = Application.StartupPath + "/../../Database\CALTETRO_July15_FI.gdb"
                ' After Cancel, SelectedPath still holds the preset path, so the path is taken
                ' only on OK; otherwise it is empty and nothing is imported.
                GeoDBPath = If(fldBrowse.ShowDialog() = Windows.Forms.DialogResult.OK, fldBrowse.SelectedPath, String.Empty)
                If String.IsNullOrEmpty(GeoDBPath) = False Then
                    ' GeoDBMode is set before the folder check, so it stays True even when the
                    ' handler exits early just below.
                    GeoDBMode = True

                    ' A path that is not an existing directory ends the handler quietly with no
                    ' message. GeoDB is still Nothing, so the Finally block has nothing to close.
                    If System.IO.Directory.Exists(GeoDBPath) = False Then Exit Sub
                    ' This must run before any master-table query below, because those queries
                    ' read the local database file beside the executable that is named here.
                    GenerateConStr(Application.StartupPath + "\caltetro.db", "Access")
                    MainDset = New DataSet
                    ' The geodatabase is opened before the domain refresh, because
                    ' UpdateDomain_Values reads the domain definitions through this field.
                    GeoDB = Geodatabase.Open(GeoDBPath)


                    ' Server_Base refreshes the master lookup tables from the geodatabase's
                    ' coded-value domains before they are loaded below.
                    If AppType = AppTypes.Server_Base Then
                        ' A missing or unreadable domain only produces a message inside
                        ' UpdateDomain_Values. The import carries on, and that lookup table keeps
                        ' its previous rows.
                        UpdateDomain_Values("infrastructure_rank", "InfraRank_Master")
                        UpdateDomain_Values("dist_from_center", "Admin_Distance")
                        UpdateDomain_Values("emerg_stocks_hrs", "EmergencyStock")
                        UpdateDomain_Values("food_insec", "Food_Insecurity")
                        UpdateDomain_Values("bool_pos", "Positive_Bool")
                        UpdateDomain_Values("Bool_New", "Positive_Bool_New")
                        UpdateDomain_Values("safe_haven", "SafeHaven_Master")
                        UpdateDomain_Values("access_tert_care", "TertiaryCare_Facilities")
                        UpdateDomain_Values("infrastructure_use", "InfraUse_Master")
                        UpdateDomain_Values("Mitigation_Plan", "Mitigation_Plan")
                        UpdateDomain_Values("CALTETRO_Status", "CALTETRO_Status")
                        UpdateDomain_Values("Urban_Rural", "Urban_Rural")
                        UpdateDomain_Values("InfOwnershipType", "InfOwnershipType")
                        UpdateDomain_Values("SettlementType", "SettlementType")
                    End If

                    lblStatus.Text = "Importing data from master tables..."
                    ProBar.Value += 10
                    Application.DoEvents()
                    ' DB_Management drives the computed columns attached later. The NCode-ordered
                    ' tables are the code lists that BuildAZDataTable looks up by name, and
                    ' Analysis_Man receives the new score entries.
                    OpenDataSet("DB_Management", "select * from DB_Management order by Tables, DisplayOrder", DBManageDset)
                    OpenDataSet("TertiaryCare_Facilities", "select * from TertiaryCare_Facilities  order by NCode", DBManageDset)
                    OpenDataSet("EmergencyStock", "select * from EmergencyStock order by NCode", DBManageDset)
                    OpenDataSet("Positive_Bool", "select * from Positive_Bool order by NCode", DBManageDset)
                    OpenDataSet("Positive_Bool_New", "select * from Positive_Bool_New order by NCode", DBManageDset)
                    ProBar.Value += 10
                    Application.DoEvents()
                    OpenDataSet("Admin_Distance", "select * from Admin_Distance order by NCode", DBManageDset)
                    OpenDataSet("Food_Insecurity", "select * from Food_Insecurity order by NCode", DBManageDset)
                    OpenDataSet("Analysis_Man", "select * from Analysis_Man order by SortOrder,ID", DBManageDset)
                    OpenDataSet("SafeHaven_Master", "Select * from SafeHaven_Master order by NCode", DBManageDset)
                    ProBar.Value += 2
                    Application.DoEvents()

                    lblStatus.Text = "Importing data from Adm0..."
                    ' The progress bar is handed to each import call, so it restarts at 0 for
                    ' every table.
                    ProBar.Value = 0
                    Application.DoEvents()
                    ' "*" takes every field and the empty filter keeps every row. Each call
                    ' returns the dataset that then replaces GeoDsetOrg.
                    GeoDsetOrg = AddDataIntoDataset_FromGeoDB(GeoDB, "\\Adm0", GeoDsetOrg, "*", "", ProBar)

                    lblStatus.Text = "Importing data from Adm1..."
                    ProBar.Value = 0
                    Application.DoEvents()
                    GeoDsetOrg = AddDataIntoDataset_FromGeoDB(GeoDB, "\\Adm1", GeoDsetOrg, "*", "", ProBar)

                    lblStatus.Text = "Importing data from Adm2..."
                    ProBar.Value = 0
                    Application.DoEvents()
                    GeoDsetOrg = AddDataIntoDataset_FromGeoDB(GeoDB, "\\Adm2", GeoDsetOrg, "*", "", ProBar)


                    lblStatus.Text = "Importing data from settlement..."
                    ProBar.Value = 0
                    Application.DoEvents()
                    GeoDsetOrg = AddDataIntoDataset_FromGeoDB(GeoDB, "\\settlement", GeoDsetOrg, "*", "", ProBar)


                    lblStatus.Text = "Importing data from activity_zone..."
                    ProBar.Value = 0
                    Application.DoEvents()
                    GeoDsetOrg = AddDataIntoDataset_FromGeoDB(GeoDB, "\\activity_zone", GeoDsetOrg, "*", "", ProBar)


                    lblStatus.Text = "Importing data from living_zone..."
                    ProBar.Value = 0
                    Application.DoEvents()
                    GeoDsetOrg = AddDataIntoDataset_FromGeoDB(GeoDB, "\\living_zone", GeoDsetOrg, "*", "", ProBar)


                    lblStatus.Text = "Importing data from Activity_Zone_Info..."
                    ProBar.Value = 0
                    Application.DoEvents()
                    GeoDsetOrg = AddDataIntoDataset_FromGeoDB(GeoDB, "\\Activity_Zone_Info", GeoDsetOrg, "*", "", ProBar)

                    lblStatus.Text = "Importing data from Living_Zone_Info..."
                    ProBar.Value = 0
                    Application.DoEvents()
                    GeoDsetOrg = AddDataIntoDataset_FromGeoDB(GeoDB, "\\Living_Zone_Info", GeoDsetOrg, "*", "", ProBar)


                    ' rbGeoDB is always checked inside this branch, so only rbMH_NonSeismic
                    ' decides the flag. When it is True, the hazard_zone, AZ_PhyExp and
                    ' LZ_Exposure imports drop rows whose hzd_type is 'eqk'.
                    Dim IsMH_NonSeismic As Boolean = False
                    If rbGeoDB.Checked = True AndAlso rbMH_NonSeismic.Checked = True Then
                        IsMH_NonSeismic = True
                    End If

                    lblStatus.Text = "Importing data from hazard_zone..."
                    ProBar.Value = 0
                    Application.DoEvents()
                    ' Only the listed fields are read. With the flag set the filter is
                    ' hzd_type<>'eqk'; without it the filter is empty and every row is taken.
                    GeoDsetOrg = AddDataIntoDataset_FromGeoDB(GeoDB, "\\hazard_zone", GeoDsetOrg, "OBJECTID,hzdz_id, site_name, hzd_type, return_period, intensity,intensity_desc,mplan, SHAPE_Area, SHAPE, ctr", IIf(IsMH_NonSeismic = True, "hzd_type<>'eqk'", ""), ProBar)


                    ' A precomputed AZ_PhyExp in the geodatabase is used when present. Its filter
                    ' drops rows whose dorvomex_id is null or 0, and with the flag set it also
                    ' drops 'eqk' rows.
                    If Check_FeatureClass_Table(GeoDB, "\\AZ_PhyExp") = True Then
                        lblStatus.Text = "Importing data from AZ_PhyExposure..."
                        ProBar.Value = 0
                        Application.DoEvents()
                        GeoDsetOrg = AddDataIntoDataset_FromGeoDB(GeoDB, "\\AZ_PhyExp", GeoDsetOrg, "dorvomex_id, hzdz_id, hzd_type, return_period, intensity, SHAPE_Length,SHAPE_Area", "dorvomex_id Is Not Null And dorvomex_id<>0" & IIf(IsMH_NonSeismic = True, " and hzd_type<>'eqk'", ""), ProBar)
                    Else
                        lblStatus.Text = "Calculating AZ_PhyExposure..."
                        ProBar.Value = 0
                        Application.DoEvents()

                        Dim res As DialogResult = MessageBox.Show("Physical exposure of activity zone has not calculated in Geodatabase using script. Hence, the software will calculate now. This may take too much time compare to script run in Geodatabase. Do you want to software calculate Physical exposure?", "Information", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If res = Windows.Forms.DialogResult.Yes Then
                            ' Yes adds a copy of whatever table is last in GeoDsetOrg at this
                            ' moment as AZ_PhyExp, so this must stay directly after the hazard_zone
                            ' import; adding or moving an import above changes which table is
                            ' copied. The hazard_zone table itself stays and is written as well.
                            Dim tPhyExp As DataTable = GeoDsetOrg.Tables(GeoDsetOrg.Tables.Count - 1).Copy()
                            tPhyExp.TableName = "AZ_PhyExp"
                            GeoDsetOrg.Tables.Add(tPhyExp)
                        Else
                            ' No skips the calculation but still needs an az_phyExp table, because
                            ' Add_Data_Into_DBManagement builds Hazard_Master from it. Selecting
                            ' dorvomex_id=0, a value the AZ_PhyExp import filter excludes, loads the
                            ' local table's schema.
                            OpenDataSet("az_phyExp", "Select * from az_phyExp where dorvomex_id=0", GeoDsetOrg)
                            ProBar.Value += 1
                            Application.DoEvents()
                        End If

                    End If

                    lblStatus.Text = "Importing data from LZ_Exposure..."
                    ' With the flag set, the filter becomes "LZ_HZ_ID Is Not Null  and
                    ' hzd_type<>'eqk'". Unlike the imports above, the progress bar is not reset
                    ' before this call.
                    GeoDsetOrg = AddDataIntoDataset_FromGeoDB(GeoDB, "\\LZ_Exposure", GeoDsetOrg, "OBJECTID, dorvomex_id, LZ_HZ_ID, lz_id, lz_n_en, hzdz_id, site_name, hzd_type, return_period, intensity, PopExposed, SHAPE_Length, SHAPE_Area, ctr", "LZ_HZ_ID Is Not Null " & IIf(IsMH_NonSeismic = True, " and hzd_type<>'eqk'", ""), ProBar)

                    lblStatus.Text = "Importing data from Infrastructure..."
                    ' If Infra_exposure is missing and the user accepts the calculation, the code
                    ' below copies whatever table is last at that point. That makes this
                    ' Infrastructure import the source, so nothing may be added between the two.
                    GeoDsetOrg = AddDataIntoDataset_FromGeoDB(GeoDB, "\\Infrastructure", GeoDsetOrg, "*", "OBJECTID Is Not Null", ProBar)
                    If Check_FeatureClass_Table(GeoDB, "\\Infra_exposure") = True Then
                        lblStatus.Text = "Importing data from Infra_exposure..."
                        ProBar.Value = 0
                        Application.DoEvents()
                        ' This takes the precomputed infrastructure exposure, with its
                        ' FID_hazard_zone and FID_activity_zone links, when the geodatabase has
                        ' it.
                        GeoDsetOrg = AddDataIntoDataset_FromGeoDB(GeoDB, "\\Infra_exposure", GeoDsetOrg, "OBJECTID, Inf_ID,name, use,sub_use, use_by,type,occupancy, rank, is_safe_haven,ctr, SHAPE, FID_hazard_zone, FID_activity_zone", "OBJECTID Is Not Null", ProBar)


                    Else
                        lblStatus.Text = "Calculating Infrastructure Exposure..."
                        ProBar.Value = 0
                        Application.DoEvents()

                        Dim res As DialogResult = MessageBox.Show("Physical exposure of Infrastructure has not calculated in Geodatabase using script. Hence, the software will calculate now. This may take too much time compare to script run in Geodatabase. Do you want to software calculate physical exposure of Infrastructure?", "Information", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If res = Windows.Forms.DialogResult.Yes Then
                            ' As with AZ_PhyExp, a copy of the last table in GeoDsetOrg (here, after
                            ' the Infrastructure import) becomes Infra_exposure. Its SF_OBJECTID and
                            ' SF1_OBJECTID columns are then renamed to the FID_ names that the
                            ' geodatabase Infra_exposure import carries.
                            Dim tInfraExp As DataTable = GeoDsetOrg.Tables(GeoDsetOrg.Tables.Count - 1).Copy()
                            tInfraExp.TableName = "Infra_exposure"
                            GeoDsetOrg.Tables.Add(tInfraExp)
                            GeoDsetOrg.Tables("Infra_exposure").Columns("SF_OBJECTID").ColumnName = "FID_Hazard_Zone"
                            GeoDsetOrg.Tables("Infra_exposure").Columns("SF1_OBJECTID").ColumnName = "FID_Activity_Zone"
                        Else
                            ' Loads the local Infra_exposure layout with OBJECTID=0, so that an
                            ' Infra_exposure table exists in GeoDsetOrg for the write loop below.
                            OpenDataSet("Infra_exposure", "Select * from Infra_exposure where OBJECTID=0", GeoDsetOrg)
                            ProBar.Value += 1
                            Application.DoEvents()
                        End If

                    End If


                    lblStatus.Text = "Managing data..."
                    ProBar.Value = 2
                    Application.DoEvents()
                    ' The zone queries below and BuildAZDataTable look these tables up by the new
                    ' names, and the write loop below writes each table under its name.
                    GeoDsetOrg.Tables("Activity_Zone_Info").TableName = "vuln_param_stlmnt"
                    GeoDsetOrg.Tables("Living_Zone_Info").TableName = "vuln_param_lz"

                    ' Merge copies both schema and rows. DsetValidation therefore keeps the tables
                    ' as imported, before Hazard_Master is added, and its table names later decide
                    ' which local tables are cleared after saving.
                    DsetValidation = New DataSet("DsetValidation")
                    DsetValidation.Merge(GeoDsetOrg)
                    IsDataValidationPossible = True

                    If AppType = AppTypes.Server_Base Then
                        For Each dtTemp As DataTable In GeoDsetOrg.Tables
                            ' A TOP 1 read is enough to learn the local table's columns. Each
                            ' imported column name is then looked up in it.
                            Dim TempTargetDT As DataTable = OpenDataTable(dtTemp.TableName, "Select top 1 * from " + dtTemp.TableName)
                            For Each dcTemp As DataColumn In dtTemp.Columns
                                If TempTargetDT.Columns.Item(dcTemp.ColumnName) Is Nothing Then
                                    If MessageBox.Show("The '" + dcTemp.ColumnName + "' field does not exist in " + dtTemp.TableName + " source database. Do you want to create?", "Error", MessageBoxButtons.YesNo, MessageBoxIcon.Error) = Windows.Forms.DialogResult.Yes Then
                                        ' Closing brackets are stripped from both names so they
                                        ' cannot end the bracket quoting early. The new column is
                                        ' always TEXT, whatever the source type, and answering No
                                        ' leaves the column absent locally.
                                        ExecuteQuery("ALTER TABLE [" + dtTemp.TableName.Replace("]", "") + "] ADD COLUMN [" + dcTemp.ColumnName.Replace("]", "") + "] TEXT")
                                    End If

                                End If
                            Next
                        Next
                    End If
                    ' Needs AZ_PhyExp in GeoDsetOrg and DB_Management in DBManageDset. It adds
                    ' Hazard_Master to GeoDsetOrg, so Hazard_Master is written by the loop below,
                    ' and it registers the score columns as DB_Management rows.
                    Add_Data_Into_DBManagement()


                    ' Hazard_Master starts with the mhz row, so mhz gets DashboardOrder 1 and is
                    ' exported last. With rows mhz, fld, lds: mhz gets 1 and 3, fld gets 2 and 1,
                    ' lds gets 3 and 2. Because the counter is a Byte, more than 255 hazard rows
                    ' overflow it.
                    Dim BaseScrCounter As Byte = 0
                    AddField_InDataSet(GeoDsetOrg.Tables("Hazard_Master"), "DashboardOrder", "Byte")
                    AddField_InDataSet(GeoDsetOrg.Tables("Hazard_Master"), "ExportOrder", "Byte")
                    For Each dr As DataRow In GeoDsetOrg.Tables("Hazard_Master").Rows
                        BaseScrCounter = BaseScrCounter + 1
                        dr("DashboardOrder") = BaseScrCounter
                        If dr("hzd_type") = "mhz" Then
                            dr("ExportOrder") = GeoDsetOrg.Tables("Hazard_Master").Rows.Count
                        Else
                            dr("ExportOrder") = BaseScrCounter - 1
                        End If
                    Next
                    lblStatus.Text = "Building activity zone data table..."
                    ProBar.Value += 2
                    Application.DoEvents()
                    ' Must follow the vuln_param_stlmnt rename, because BuildAZDataTable reads the
                    ' table under that name.
                    BuildAZDataTable()


                    For Each dtMain As DataTable In GeoDsetOrg.Tables
                        lblStatus.Text = "Updating data of..." + dtMain.TableName
                        ProBar.Value += 3
                        Application.DoEvents()
                        ' Each local table with the same name is emptied first, so a new import
                        ' replaces the stored rows instead of adding to them.
                        ExecuteQuery("Delete * from " + dtMain.TableName)
                        UpdateDataTable(GeoDsetOrg.Tables.Item(dtMain.TableName))
                        Application.DoEvents()
                    Next

                    ' From here on GeoDsetOrg is rebuilt from the local database's queries, which
                    ' join the tables just written. The geodatabase-shaped tables are no longer
                    ' held in memory.
                    GeoDsetOrg = New DataSet

                    lblStatus.Text = "Transfering data..."
                    ProBar.Value += 2
                    Application.DoEvents()

                    Dim SelTemp As String = ""
                    OpenDataSet("settlement", "SELECT * FROM settlement_qry order by dorvomex_id", GeoDsetOrg)

                    ' IsLatLongRequired is set by answering the F12 prompt in ProcessKeyPreview
                    ' before the import runs. Otherwise the LatY and LongX columns are dropped
                    ' from the settlement table.
                    If IsLatLongRequired = False Then
                        GeoDsetOrg.Tables("settlement").Columns.Remove("LatY")
                        GeoDsetOrg.Tables("settlement").Columns.Remove("LongX")
                    End If

                    ' The INNER JOIN keeps only activity zones that have a vuln_param_stlmnt row,
                    ' and the LEFT JOIN keeps zones that have no exposure row. Both dates come
                    ' back as DD-MM-YYYY text.
                    SelTemp = "SELECT a.local_id as local_id, a.dorvomex_id, a.az_n_en, b.s1, b.s2a, b.s2b, b.s2c, b.s2d, b.s4, b.s6, b.c1a, b.c1b, b.c1c, " & _
" b.c2a, b.c2b, b.c2b_a, b.c2c, b.c2d, b.c2e, b.c3ava, b.c3cun, b.c3cyc, b.c3lds, b.c3tsu, " & _
" b.c3fld, b.c3dbf, b.c3flf, b.c3rem, b.c4a, b.c4b, b.c4c, b.c4d, b.c5, b.c6ava, b.c6cun, b.c6cyc, b.c6dbf, " & _
" b.c6eqk, b.c6flf, b.c6fld, b.c6lds, b.c6rem, b.c6rkf, b.c6tsu, b.c7, b.c8, " & _
" b.c9, b.a1, b.a2, b.a3, b.a4a, b.a4b, b.a4c, b.a4d, b.a4e, " & _
" b.a4f, b.a4g, b.a4h, b.a5,b.a6a,b.a6b,b.a6c, a.SHAPE_Area, format(b.cdate,'DD-MM-YYYY') as cdate, format(b.udate,'DD-MM-YYYY') as udate,c.*,a.SHAPE " & _
" FROM (activity_zone AS a INNER JOIN vuln_param_stlmnt AS b ON a.dorvomex_id = b.dorvomex_id)" & _
" LEFT JOIN az_exposure_Qry c  ON a.dorvomex_id = c.dorvomex_id order by a.dorvomex_id"

                    OpenDataSet("activity_zone", SelTemp, GeoDsetOrg)
                    ProBar.Value += 1
                    Application.DoEvents()

                    ' Both a and c (through c.*) supply dorvomex_id, so the result holds
                    ' table-qualified copies. The exposure copy is dropped and the activity zone
                    ' copy renamed, so the primary key below can find dorvomex_id.
                    GeoDsetOrg.Tables("activity_zone").Columns.Remove("c.dorvomex_id")
                    GeoDsetOrg.Tables("activity_zone").Columns("a.dorvomex_id").ColumnName = "dorvomex_id"

                    ' Rows are ordered by dorvomex_id and then lz_id, so the living zones of one
                    ' activity zone sit next to each other.
                    SelTemp = "SELECT a.dorvomex_id, a.lz_id, az_n_en, a.lz_n_en, b.p1, b.p2a, b.p2b, b.p2c, b.p2d, b.p2e, b.p2f, b.p2g, b.h1a, b.h1b, " & _
" b.h1c, b.h1d, b.h1e, format(b.cdate,'DD-MM-YYYY') as cdate, a.SHAPE_Area, c.*,a.SHAPE " & _
" FROM ((living_zone AS a INNER JOIN vuln_param_lz AS b ON a.lz_id = b.lz_id)" & _
" LEFT JOIN lz_exposure_Qry AS c ON a.lz_id = c.lz_id) INNER JOIN activity_zone ON a.dorvomex_id = activity_zone.dorvomex_id order by a.dorvomex_id, a.lz_id"

                    OpenDataSet("living_zone", SelTemp, GeoDsetOrg)
                    ProBar.Value += 1
                    Application.DoEvents()

                    ' Same as activity_zone: living_zone gets qualified duplicates of dorvomex_id
                    ' and lz_id from the c.* join. The exposure copies are dropped and the living
                    ' zone ones renamed for the keys and relations below.
                    GeoDsetOrg.Tables("living_zone").Columns.Remove("c.dorvomex_id")
                    GeoDsetOrg.Tables("living_zone").Columns("a.dorvomex_id").ColumnName = "dorvomex_id"

                    GeoDsetOrg.Tables("living_zone").Columns.Remove("c.lz_id")
                    GeoDsetOrg.Tables("living_zone").Columns("a.lz_id").ColumnName = "lz_id"

                    ' Each table loaded here becomes part of GeoDsetOrg and so goes into the saved
                    ' file. Hazard_Master is read back from the local table, now carrying
                    ' DashboardOrder and ExportOrder.
                    OpenDataSet("Dashboard", "Select * from Dashboard", GeoDsetOrg)
                    ProBar.Value += 1
                    Application.DoEvents()
                    OpenDataSet("Hazard_Master", "Select * from Hazard_Master", GeoDsetOrg)
                    ProBar.Value += 1
                    Application.DoEvents()

                    OpenDataSet("az_area_Exp", "Select * from az_area_Exp", GeoDsetOrg)
                    ProBar.Value += 1
                    Application.DoEvents()

                    OpenDataSet("lz_pop_exp", "Select * from lz_pop_exp", GeoDsetOrg)
                    ProBar.Value += 1
                    Application.DoEvents()

                    OpenDataSet("LZ_Exposure", "Select * from LZ_Exposure", GeoDsetOrg)
                    ProBar.Value += 1
                    Application.DoEvents()

                    OpenDataSet("AZ_PhyExp", "Select * from AZ_PhyExp", GeoDsetOrg)
                    ProBar.Value += 1
                    Application.DoEvents()


                    OpenDataSet("Hazard_Zones", "Select * from Hazard_Zones_Qry", GeoDsetOrg)
                    ProBar.Value += 1
                    Application.DoEvents()

                    OpenDataSet("Infra_exposure", "Select * from Infra_exposure_qry", GeoDsetOrg)
                    ProBar.Value += 1
                    Application.DoEvents()

                    OpenDataSet("Settlement_Exposure", "Select * from Settlement_Exposure", GeoDsetOrg)
                    ProBar.Value += 1
                    Application.DoEvents()

                    ProBar.Value += 2
                    Application.DoEvents()

                    ' The relations below and MergeTables need these keys. A duplicate dorvomex_id
                    ' in settlement or activity_zone, or a duplicate lz_id in living_zone, makes
                    ' setting the key throw, and the import ends in the Catch.
                    GeoDsetOrg.Tables("settlement").PrimaryKey = New DataColumn() {GeoDsetOrg.Tables("settlement").Columns("dorvomex_id")}
                    GeoDsetOrg.Tables("activity_zone").PrimaryKey = New DataColumn() {GeoDsetOrg.Tables("activity_zone").Columns("dorvomex_id")}
                    GeoDsetOrg.Tables("living_zone").PrimaryKey = New DataColumn() {GeoDsetOrg.Tables("living_zone").Columns("lz_id")}
                    ' The names set_az, set_lz and az_lz are the ones written into the
                    ' DB_Management expressions as child(set_az), child(set_lz) and Parent(az_lz),
                    ' so renaming a relation breaks those columns. set_az and set_lz create no
                    ' constraints, so zones without a settlement row are allowed.
                    If GeoDsetOrg.Relations("set_az") Is Nothing Then
                        GeoDsetOrg.Relations.Add("set_az", GeoDsetOrg.Tables("settlement").Columns("dorvomex_id"), GeoDsetOrg.Tables("activity_zone").Columns("dorvomex_id"), False)
                    End If

                    If GeoDsetOrg.Relations("set_lz") Is Nothing Then
                        GeoDsetOrg.Relations.Add("set_lz", GeoDsetOrg.Tables("settlement").Columns("dorvomex_id"), GeoDsetOrg.Tables("living_zone").Columns("dorvomex_id"), False)
                    End If

                    If GeoDsetOrg.Relations("az_lz") Is Nothing Then
                        ' Only az_lz enforces constraints. It needs unique
                        ' activity_zone.dorvomex_id (its primary key) and a parent for every
                        ' living zone; the living_zone query's INNER JOIN to activity_zone
                        ' guarantees the parent.
                        GeoDsetOrg.Relations.Add("az_lz", GeoDsetOrg.Tables("activity_zone").Columns("dorvomex_id"), GeoDsetOrg.Tables("living_zone").Columns("dorvomex_id"), True)
                    End If

                    lblStatus.Text = "Calculating CALTETRO scores..."
                    ProBar.Value += 2
                    Application.DoEvents()
                    ' Fills a null living-zone exposure with 0 only where its parent activity zone
                    ' has a value. Example: an activity zone with fld_Exposure 0.4 gives its null
                    ' living zones 0, while a null parent leaves the children null. Expressions
                    ' then treat a reached zone with no living-zone exposure as zero.
                    For Each TempColumn As DataColumn In GeoDsetOrg.Tables("living_zone").Columns
                        If TempColumn.ColumnName.Contains("_Exposure") Then
                            Dim temDR() As DataRow = GeoDsetOrg.Tables("living_zone").Select(TempColumn.ColumnName + " Is Null")
                            For i As Integer = 0 To temDR.Length - 1
                                If temDR(i).GetParentRow("az_lz").Item(TempColumn.ColumnName) Is DBNull.Value = False Then
                                    If temDR(i).Item(TempColumn.ColumnName) Is DBNull.Value = True Then
                                        temDR(i).Item(TempColumn.ColumnName) = 0
                                    End If
                                End If

                            Next

                        End If
                    Next

                    'Activity Zone
                    ProBar.Value += 2
                    Application.DoEvents()
                    ' The rows come sorted by DisplayOrder, and that is the order in which columns
                    ' are created. An expression that names a column not yet present throws, so
                    ' each field must come after every field its expression uses.
                    Dim DM_Rows() As DataRow = DBManageDset.Tables("DB_Management").Select("Tables='Activity_Zone'", "Tables, DisplayOrder")

                    For i As Integer = 0 To DM_Rows.Length - 1
                        Dim DbRow As DataRow = DM_Rows(i)
                        If GeoDsetOrg.Tables("Activity_Zone").Columns.Contains(DbRow("Field_Name")) = False Then
                            If DbRow("ExecuteScript") Is DBNull.Value Then
                                ' This writes "" back into the master DB_Management row itself,
                                ' and that table is serialized into the saved file by Save_Dataset.
                                DbRow("ExecuteScript") = ""
                            End If
                            ' A field missing from the table is created from its DB_Management
                            ' type and expression. A null expression has just been turned into "",
                            ' which gives a plain column.
                            AddField_InDataSet(GeoDsetOrg.Tables("Activity_Zone"), DbRow("Field_Name"), DbRow("DataType"), 0, DbRow("ExecuteScript"))
                        Else
                            If DbRow("ExecuteScript") IsNot DBNull.Value AndAlso DbRow("ExecuteScript") <> "" Then
                                ' An existing column with a non-empty script becomes computed and
                                ' read-only. Its values now come from the expression, not from the
                                ' loaded data.
                                GeoDsetOrg.Tables("Activity_Zone").Columns.Item(DbRow("Field_Name")).Expression = DbRow("ExecuteScript")

                            End If
                        End If

                        ' Int16 columns get 0 as their default, so rows added later start at 0
                        ' instead of null.
                        If GeoDsetOrg.Tables("Activity_Zone").Columns.Item(DbRow("Field_Name")).DataType = GetType(Int16) Then
                            GeoDsetOrg.Tables("Activity_Zone").Columns.Item(DbRow("Field_Name")).DefaultValue = 0
                        End If
                    Next

                    ProBar.Value += 2
                    Application.DoEvents()

                    'Living Zone
                    Dim DM_RowsLZ() As DataRow = DBManageDset.Tables("DB_Management").Select("Tables='living_Zone'", "Tables, DisplayOrder")


                    For i As Integer = 0 To DM_RowsLZ.Length - 1
                        Dim DbRow As DataRow = DM_RowsLZ(i)
                        ' Table lookup by name ignores case when only one table matches, so
                        ' "living_Zone" finds the living_zone table loaded above.
                        If GeoDsetOrg.Tables("living_Zone").Columns.Contains(DbRow("Field_Name")) = False Then

                            If DbRow("ExecuteScript") Is DBNull.Value Then DbRow("ExecuteScript") = ""
                            AddField_InDataSet(GeoDsetOrg.Tables("living_Zone"), DbRow("Field_Name"), DbRow("DataType"), 0, DbRow("ExecuteScript"))

                        Else
                            If DbRow("ExecuteScript") IsNot DBNull.Value AndAlso DbRow("ExecuteScript") <> "" Then
                                GeoDsetOrg.Tables("living_Zone").Columns.Item(DbRow("Field_Name")).Expression = DbRow("ExecuteScript")
                            End If
                        End If

                        If GeoDsetOrg.Tables("living_Zone").Columns.Item(DbRow("Field_Name")).DataType = GetType(Int16) Then
                            GeoDsetOrg.Tables("living_Zone").Columns.Item(DbRow("Field_Name")).DefaultValue = 0
                        End If
                    Next

                    ProBar.Value += 2
                    Application.DoEvents()


                    'Settlement
                    Dim DM_RowsSet() As DataRow = DBManageDset.Tables("DB_Management").Select("Tables='settlement'", "Tables, DisplayOrder")

                    For i As Integer = 0 To DM_RowsSet.Length - 1
                        Dim DbRow As DataRow = DM_RowsSet(i)
                        If GeoDsetOrg.Tables("settlement").Columns.Contains(DbRow("Field_Name")) = False Then

                            If DbRow("ExecuteScript") Is DBNull.Value Then DbRow("ExecuteScript") = ""
                            AddField_InDataSet(GeoDsetOrg.Tables("settlement"), DbRow("Field_Name"), DbRow("DataType"), 0, DbRow("ExecuteScript"))


                        Else
                            If DbRow("ExecuteScript") IsNot DBNull.Value AndAlso DbRow("ExecuteScript") <> "" Then
                                GeoDsetOrg.Tables("settlement").Columns.Item(DbRow("Field_Name")).Expression = DbRow("ExecuteScript")
                            End If
                        End If

                        If GeoDsetOrg.Tables("settlement").Columns.Item(DbRow("Field_Name")).DataType = GetType(Int16) Then
                            GeoDsetOrg.Tables("settlement").Columns.Item(DbRow("Field_Name")).DefaultValue = 0
                        End If
                    Next

                    Dim rowCounter As Integer = 0
                    ' Starts at 0, so the first new score entry is numbered 01.
                    Dim ScoreCounter As Integer
                    ' Rank 1 goes to the highest mhz_risk. Tied risks keep the order Select
                    ' returns, and rows with null dorvomex_id get no rank. Village_Priority_Rank
                    ' is registered by Add_Data_Into_DBManagement with an empty expression, so
                    ' it is a plain column filled here.
                    For Each dmRows As DataRow In GeoDsetOrg.Tables.Item("settlement").Select("dorvomex_id is not null", "mhz_risk desc")
                        rowCounter += 1
                        dmRows.Item("Village_Priority_Rank") = rowCounter
                    Next


                    ProBar.Value += 2
                    Application.DoEvents()

                    ' String.Contains is case-sensitive. mhz_Risk and mhz_Risk_Scale match "Risk",
                    ' but a column named fld_exposure would not match "Exposure".
                    For Each tmpColumn As DataColumn In GeoDsetOrg.Tables("settlement").Columns
                        If tmpColumn.ColumnName.Contains("Risk") Or tmpColumn.ColumnName.Contains("Vulnerability") Or tmpColumn.ColumnName.Contains("Exposure") Or tmpColumn.ColumnName.Contains("Coping_Capacity") Then

                            ' A FieldName already in Analysis_Man is never duplicated or
                            ' renumbered; only new names get an entry.
                            If DBManageDset.Tables("Analysis_Man").Select("FieldName='" + tmpColumn.ColumnName + "'").Length = 0 Then
                                ScoreCounter += 1
                                Dim tmpDr As DataRow = DBManageDset.Tables("Analysis_Man").NewRow
                                tmpDr("FieldName") = tmpColumn.ColumnName
                                If DBManageDset.Tables("DB_Management").Select("Field_Name='" + tmpColumn.ColumnName + "'").Length > 0 Then
                                    ' Takes the Display_Name of the first DB_Management row with
                                    ' that Field_Name, whichever table the row belongs to.
                                    tmpDr("DisplayName") = DBManageDset.Tables("DB_Management").Select("Field_Name='" + tmpColumn.ColumnName + "'")(0)("Display_Name")
                                Else
                                    tmpDr("DisplayName") = tmpColumn.ColumnName
                                End If
                                tmpDr("InfoType") = "Scores"
                                ' ScoreCounter is shared with the CScr loop below, so numbering
                                ' continues across both. The third new entry gets "BScr03". Format
                                ' "00" keeps string order only up to 99.
                                tmpDr("SortOrder") = "BScr" + Format(ScoreCounter, "00")
                                DBManageDset.Tables("Analysis_Man").Rows.Add(tmpDr)
                            End If
                        End If
                    Next

                    ProBar.Value += 2
                    Application.DoEvents()

                    ' Every analysis query is LEFT JOINed on dorvomex_id, so each settlement
                    ' appears even without analysis rows. A query with several rows for one
                    ' dorvomex_id repeats that settlement.
                    SelTemp = "SELECT settlement.dorvomex_id, AnalysisLZ_Sum.*, activity_zone1.*, AnalysisNoHZByInt.*, AnalysisAZExpByInt.*, AnalysisAZExpByRP.*, AnalysisPopExpByInt.*, AnalysisPopExpByRP.* FROM ((((((settlement LEFT JOIN AnalysisAZExpByInt ON settlement.dorvomex_id = AnalysisAZExpByInt.dorvomex_id) LEFT JOIN AnalysisAZExpByRP ON settlement.dorvomex_id = AnalysisAZExpByRP.dorvomex_id) LEFT JOIN AnalysisNoHZByInt ON settlement.dorvomex_id = AnalysisNoHZByInt.dorvomex_id) LEFT JOIN AnalysisPopExpByInt ON settlement.dorvomex_id = AnalysisPopExpByInt.dorvomex_id) LEFT JOIN AnalysisPopExpByRP ON settlement.dorvomex_id = AnalysisPopExpByRP.dorvomex_id) LEFT JOIN AnalysisLZ_Sum ON settlement.dorvomex_id = AnalysisLZ_Sum.dorvomex_id) LEFT JOIN activity_zone1 ON settlement.dorvomex_id = activity_zone1.dorvomex_id"
                    OpenDataSet("Analysis", SelTemp, GeoDsetOrg)

                    ' A computed count of the c4a to c4d answers that read 'Yes'. For example,
                    ' Yes, No, Yes, Yes gives 3.
                    GeoDsetOrg.Tables("Analysis").Columns.Add("c4", GetType(Int32), "IIF(c4a='Yes',1,0) + IIF(c4b='Yes',1,0) + IIF(c4c='Yes',1,0) +IIF(c4d='Yes',1,0)")

                    ProBar.Value += 2
                    Application.DoEvents()

                    For Each tmpColumn As DataColumn In GeoDsetOrg.Tables("Analysis").Columns
                        ' Qualified names such as AnalysisLZ_Sum.dorvomex_id are duplicate join
                        ' keys. Skipping names with "." keeps them out of Analysis_Man, and most
                        ' are removed just below.
                        If tmpColumn.ColumnName.Contains(".") = False Then
                            If DBManageDset.Tables("Analysis_Man").Select("FieldName='" + tmpColumn.ColumnName + "'").Length = 0 Then
                                ScoreCounter += 1
                                Dim tmpDr As DataRow = DBManageDset.Tables("Analysis_Man").NewRow
                                tmpDr("FieldName") = tmpColumn.ColumnName
                                If DBManageDset.Tables("DB_Management").Select("Field_Name='" + tmpColumn.ColumnName + "'").Length > 0 Then
                                    tmpDr("DisplayName") = DBManageDset.Tables("DB_Management").Select("Field_Name='" + tmpColumn.ColumnName + "'")(0)("Display_Name")
                                Else
                                    tmpDr("DisplayName") = tmpColumn.ColumnName
                                End If

                                tmpDr("InfoType") = "Scores"
                                tmpDr("SortOrder") = "CScr" + Format(ScoreCounter, "00")
                                DBManageDset.Tables("Analysis_Man").Rows.Add(tmpDr)
                            End If
                        End If
                    Next

                    ' These copies are removed only after the Analysis_Man loop. The
                    ' settlement.dorvomex_id copy stays, because MergeTables uses it as the key.
                    GeoDsetOrg.Tables("Analysis").Columns.Remove("activity_zone1.dorvomex_id")
                    GeoDsetOrg.Tables("Analysis").Columns.Remove("AnalysisAZExpByInt.dorvomex_id")
                    GeoDsetOrg.Tables("Analysis").Columns.Remove("AnalysisAZExpByRP.dorvomex_id")
                    GeoDsetOrg.Tables("Analysis").Columns.Remove("AnalysisNoHZByInt.dorvomex_id")
                    GeoDsetOrg.Tables("Analysis").Columns.Remove("AnalysisPopExpByInt.dorvomex_id")
                    GeoDsetOrg.Tables("Analysis").Columns.Remove("AnalysisPopExpByRP.dorvomex_id")
                    GeoDsetOrg.Tables("Analysis").Columns.Remove("AnalysisLZ_Sum.dorvomex_id")

                    ProBar.Value += 2
                    Application.DoEvents()

                    ' Copies every settlement column that Analysis lacks into Analysis, matched on
                    ' dorvomex_id. Analysis is changed in place; the return value is not used.
                    MergeTables(GeoDsetOrg.Tables("settlement"), GeoDsetOrg.Tables("Analysis"), "DORVOMEX_ID", "settlement.DORVOMEX_ID")

                    lblStatus.Text = "Saving data..."
                    ProBar.Value += 2
                    Application.DoEvents()

                    Dim XMLfile As New SaveFileDialog
                    XMLfile.Filter = "Hazard, Vulnerability and Risk Assessment(*.caltetro)|*.caltetro"
                    XMLfile.InitialDirectory = Application.StartupPath
                    ' The suggested name is built from the current time, so successive runs
                    ' suggest different names.
                    XMLfile.FileName = "CALTETRO_" + ConvertDate_andTime_ToLong(Now).ToString + ".caltetro"
                    If XMLfile.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        ProBar.Value += 8
                        Application.DoEvents()
                        ' The local tables are cleared only when the user confirms the save
                        ' dialog. After Cancel the imported data stays in caltetro.db, but the form
                        ' still closes.
                        Save_Dataset(GeoDsetOrg, XMLfile.FileName)

                        ' Only tables that came from the geodatabase import are emptied here.
                        ' Hazard_Master was added after DsetValidation was filled, so it is not in
                        ' this list.
                        For Each tempDb As DataTable In DsetValidation.Tables
                            ExecuteQuery("Delete * from " + tempDb.TableName)
                            Application.DoEvents()
                        Next

                        ' activity_zone1 is written by BuildAZDataTable and is not in
                        ' DsetValidation, so it is emptied separately.
                        ExecuteQuery("Delete * from activity_zone1")
                        MessageBox.Show("CALTETRO data file has been stored at desired location. Now, kindly validate the data in the next step.", "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Information)

                    End If


                    ' The form closes whether the save was confirmed or cancelled.
                    Me.Close()
                End If
            ElseIf rbOLD_DB.Checked = True Then
                'Open CALTETRO data file
                GeoDBMode = False
                ' Opening a saved file skips the import entirely. Its computed values arrive
                ' already stored in the serialized datasets.
                Dim OpenFile As New OpenFileDialog
                OpenFile.Filter = "Hazard, Vulnerability and Risk Assessment(*.caltetro)|*.caltetro"
                OpenFile.InitialDirectory = Application.StartupPath
                ProBar.Value += 10
                If OpenFile.ShowDialog = Windows.Forms.DialogResult.OK Then
                    GeoDsetPath = OpenFile.FileName
                    OpenFile.FileName = ""
                    MainDset = New DataSet
                    ' MainDset keeps the file's one-row table, so a later Save_Dataset takes its
                    ' Else branch and replaces only UpdData.
                    MainDset = DsetProtect.Open_XML_File(GeoDsetPath, CALTETRO_File_Password)
                    ProBar.Value += 15
                    Application.DoEvents()
                    ' Row 0 holds the four serialized parts under the column names Save_Dataset
                    ' writes: OrgData, UpdData, PreData and MasterDB.
                    GeoDsetOrg = DsetProtect.Deserialize(MainDset.Tables(0).Rows(0)("OrgData"), CALTETRO_File_Password)
                    ProBar.Value += 15
                    Application.DoEvents()
                    GeoDsetUpd = DsetProtect.Deserialize(MainDset.Tables(0).Rows(0)("UpdData"), CALTETRO_File_Password)
                    ProBar.Value += 15
                    Application.DoEvents()
                    ' PreData is optional. When it is empty, GeoDsetPre keeps whatever it held
                    ' before.
                    If MainDset.Tables(0).Rows(0)("PreData") <> "" Then
                        GeoDsetPre = DsetProtect.Deserialize(MainDset.Tables(0).Rows(0)("PreData"), CALTETRO_File_Password)
                        ProBar.Value += 15
                        Application.DoEvents()
                    End If

                    ' The master tables come from the file, not the local database, so a reopened
                    ' file uses the DB_Management expressions that were saved with it.
                    DBManageDset = DsetProtect.Deserialize(MainDset.Tables(0).Rows(0)("MasterDB"), CALTETRO_File_Password)

                    ProBar.Value += 15
                    Application.DoEvents()

                    ProBar.Value = 95
                    Application.DoEvents()

                    Me.Close()
                End If

            End If

        Catch ex As Exception
            ' Matches the database engine's message about opening a file on drive C. That case
            ' opens a help page in the default browser and hides the form, without the generic
            ' messages below.
            If ex.Message.Contains("The Microsoft Jet database engine cannot open the file 'C:\") Then
                MessageBox.Show("It seems the C drive is not register as a trusted location in Ms. Access database. Please refer the help file about how to add C drive as a trusted location.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Dim webAddress As String = "https://support.office.com/en-gb/article/Create-remove-or-change-a-trusted-location-for-your-files-f5151879-25ea-4998-80a5-4208b3540a62#bm11"
                Process.Start(webAddress)
                Me.Hide()
                Exit Sub
            End If
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' The follow-up message depends on whether DsetValidation had already been filled when
            ' the error occurred.
            If IsDataValidationPossible = False Then
                MessageBox.Show("Unexpected error occurs in base relation field. Hence, various scores will be not accurate. Kindly validate data and resolve issue in original dataset.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("Unexpected error occurs in base relation field. Hence, various scores will be not accurate. But you can still run the data validation tool.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            ' Hide keeps the form instance alive, whereas a finished import or open calls
            ' Me.Close.
            Me.Hide()
            Exit Sub
        Finally
            ' The geodatabase is closed whether the import succeeds or fails.
            If GeoDB IsNot Nothing Then
                GeoDB.Close()
                GeoDB = Nothing
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Replaces a local lookup table with the coded values of one geodatabase domain. Any failure
    ''' only shows a message.
    ''' </summary>
    Private Function UpdateDomain_Values(Domain As String, TargetTable As String) As Boolean
        Try
            ' The target table is emptied only once the domain has been read, so a failure
            ' leaves it as it was.
            Dim ds As New DataSet()
            ' The domain definition is XML, and ReadXml turns each CodedValue element into a row
            ' of a CodedValue table. A domain with no coded values has no such table, so the
            ' lookup below throws and ends in the Catch.
            Dim sr As New StringReader(GeoDB.GetDomainDefinition(Domain))
            ds.ReadXml(sr)
            ' The columns are renamed to NCode and Display, the names the master tables use; they
            ' are loaded ordered by NCode.
            ds.Tables.Item("CodedValue").Columns.Item("Code").ColumnName = "NCode"
            ds.Tables.Item("CodedValue").Columns.Item("Name").ColumnName = "Display"
            Dim dt As New DataTable(TargetTable)
            ' Merging into a table named TargetTable lets UpdateDataTable write the rows under
            ' that table's name.
            dt.Merge(ds.Tables.Item("CodedValue"))
            ExecuteQuery("Delete * from " + TargetTable)
            UpdateDataTable(dt, "Select * from " + TargetTable)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Adds to DestinationDatatable every column it lacks from SourceDatatable and fills it from
    ''' the source row whose key matches. The destination is changed in place, and it is returned
    ''' unless an error occurs, in which case a message is shown and Nothing is returned.
    ''' </summary>
    Function MergeTables(SourceDatatable As DataTable, DestinationDatatable As DataTable, JointFieldDT1 As String, JointFieldDT2 As String) As DataTable
        Try
            ' Both key columns must hold unique values. If Analysis has two rows for one
            ' settlement, setting its key throws and the merge stops with a message.
            SourceDatatable.PrimaryKey = New DataColumn() {SourceDatatable.Columns(JointFieldDT1)}
            DestinationDatatable.PrimaryKey = New DataColumn() {DestinationDatatable.Columns(JointFieldDT2)}

            For Each dcTemp As DataColumn In SourceDatatable.Columns
                If DestinationDatatable.Columns(dcTemp.ColumnName) Is Nothing Then
                    ' The type is passed by its full name, such as "System.Double". Computed
                    ' settlement columns arrive here as plain columns holding the values they had
                    ' at this moment.
                    AddField_InDataSet(DestinationDatatable, dcTemp.ColumnName, dcTemp.DataType.ToString)
                    For Each DR As DataRow In DestinationDatatable.Rows
                        ' Example: an Analysis row with settlement.DORVOMEX_ID 12 builds the
                        ' filter DORVOMEX_ID='12'. The quoted value is converted to the key
                        ' column's type, and the first match supplies the value.
                        If SourceDatatable.Select(JointFieldDT1 + "='" & DR(JointFieldDT2) & "'").Length >= 1 Then
                            Dim tempDR As DataRow = SourceDatatable.Select(JointFieldDT1 + "='" & DR(JointFieldDT2) & "'")(0)
                            ' A null source value leaves the destination cell as
                            ' AddField_InDataSet created it.
                            If tempDR(dcTemp.ColumnName) Is DBNull.Value = False Then
                                DR(dcTemp.ColumnName) = tempDR(dcTemp.ColumnName)
                            End If
                        End If
                    Next
                End If
            Next

            Return DestinationDatatable
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Turns any sequence into a DataTable by reflection. Column names have underscores replaced by
    ''' spaces, and any failure yields an empty table.
    ''' </summary>
    Function EQToDataTable(parIList As IEnumerable) As DataTable
        Dim dtReturn As New DataTable()
        Try
            Dim oProps As PropertyInfo() = Nothing
            If parIList Is Nothing Then Return dtReturn
            For Each rec As Object In parIList
                Dim tType As Type = rec.[GetType]()
                ' The first element fixes the columns. A later element of another type fails in
                ' GetValue, and the whole result becomes empty.
                If oProps Is Nothing Then
                    oProps = tType.GetProperties()
                    For Each pi As PropertyInfo In oProps
                        Dim colType As Type = pi.PropertyType
                        ' DataColumn cannot hold Nullable(Of T), so the underlying type is used
                        ' instead, and a null value is stored as DBNull.
                        If (colType.IsGenericType) AndAlso (colType.GetGenericTypeDefinition() Is GetType(Nullable(Of ))) Then
                            colType = colType.GetGenericArguments()(0)
                        End If
                        dtReturn.Columns.Add(New DataColumn(pi.Name, colType))
                    Next
                End If
                Dim dr As DataRow = dtReturn.NewRow()
                For Each pi As PropertyInfo In oProps
                    dr(pi.Name) = If(pi.GetValue(rec, Nothing) Is Nothing, DBNull.Value, pi.GetValue(rec, Nothing))
                Next
                dtReturn.Rows.Add(dr)
            Next
            ' Renaming happens after the rows are filled, because filling looks columns up by
            ' property name. Example: Total_Population becomes "Total Population".
            For Each tempDT As DataColumn In dtReturn.Columns
                tempDT.ColumnName = tempDT.ColumnName.Replace("_", " ")
            Next
        Catch
            ' A null element or a property that fails to read ends here, and the caller gets a
            ' table with no columns.
            dtReturn = New DataTable()
        End Try
        Return dtReturn
    End Function

    ''' <summary>
    ''' Rebuilds the local activity_zone1 table from vuln_param_stlmnt. Coded fields listed in
    ''' DB_Management are replaced by their display text, and the result is written to the local
    ''' database.
    ''' </summary>
    Private Function BuildAZDataTable() As Boolean
        Try
            Dim dtTemp As New DataTable("activity_zone1")
            dtTemp.Merge(GeoDsetOrg.Tables("vuln_param_stlmnt"))
            ' The upper bound is evaluated once, so the text columns appended inside the loop are
            ' not visited again.
            For tmpCounter As Integer = 0 To dtTemp.Columns.Count - 1
                Dim tempColumn As DataColumn = dtTemp.Columns.Item(tmpCounter)
                Dim FieldName As String = tempColumn.ColumnName
                'list item convert in description
                If DBManageDset.Tables("DB_Management").Select("Tables='Activity_Zone' and Field_Name='" + FieldName + "' and ListItemTable is not null", "").Length > 0 Then
                    Dim DRTemp As DataRow = DBManageDset.Tables("DB_Management").Select("Tables='Activity_Zone' and Field_Name='" + FieldName + "' and ListItemTable is not null", "")(0)
                    ' The original column keeps its codes under the name FieldName_TempField, and
                    ' a new String column takes the original name. Example: a coded c4a becomes
                    ' c4a_TempField, with a text c4a beside it.
                    tempColumn.ColumnName = tempColumn.ColumnName + "_TempField"
                    AddField_InDataSet(dtTemp, CStr(FieldName), "System.String")
                    For Each DRTempField As DataRow In dtTemp.Rows
                        If DRTempField(tempColumn.ColumnName) Is DBNull.Value = False Then
                            ' Looks up the display text for the code in the ListItemTable table,
                            ' passing the ListValueField and ListDisplayField columns named in the
                            ' same DB_Management row. Null codes leave the text null.
                            DRTempField(FieldName) = MsWords.GetValueByCode(DBManageDset.Tables(DRTemp("ListItemTable")), DRTempField(tempColumn.ColumnName), DRTemp("ListValueField"), DRTemp("ListDisplayField"))
                        End If
                    Next
                End If
            Next

            AddField_InDataSet(dtTemp, "# Mode of Communication", "System.Int16")
            ' The _TempField columns are written together with the text columns.
            ExecuteQuery("Delete * from activity_zone1")
            UpdateDataTable(dtTemp)
            dtTemp = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Writes a dataset to FilePath as the file format the open path reads. The result depends on
    ''' whether MainDset already holds a file table.
    ''' </summary>
    Public Function Save_Dataset(tDset As DataSet, FilePath As String) As DataSet
        Dim tDT As New DataTable("tDT")
        Application.DoEvents()
        ' MainDset is empty on the first save after a geodatabase import (reset in
        ' btnLoadDB_Click). That save writes all four parts: OrgData is the original data, UpdData
        ' is a copy passed through update_DsetForFocusIntervention, then PreData and MasterDB.
        ' Later saves replace only UpdData.
        If MainDset.Tables.Count = 0 Then
            AddField_InDataSet(tDT, "OrgData", "System.String")
            AddField_InDataSet(tDT, "UpdData", "System.String")
            AddField_InDataSet(tDT, "PreData", "System.String")
            AddField_InDataSet(tDT, "MasterDB", "System.String")
            GeoDsetUpd = New DataSet("GeoDsetUpd")
            Application.DoEvents()
            ' GeoDsetUpd is a merged copy, so update_DsetForFocusIntervention changes the copy and
            ' leaves tDset, stored as OrgData, untouched.
            GeoDsetUpd.Merge(tDset)
            Application.DoEvents()
            update_DsetForFocusIntervention(GeoDsetUpd)
            Application.DoEvents()
            Dim tmpOrgDat As String = DsetProtect.Serialize(tDset, CALTETRO_File_Password)
            Dim tmpUpdDat As String = DsetProtect.Serialize(GeoDsetUpd, CALTETRO_File_Password)
            Dim tmpMaster As String = DsetProtect.Serialize(DBManageDset, CALTETRO_File_Password)
            ' The values follow the column order OrgData, UpdData, PreData and MasterDB.
            ' GetPreviousVersionDataset supplies the PreData text.
            tDT.Rows.Add(tmpOrgDat, tmpUpdDat, GetPreviousVersionDataset(), tmpMaster)
            MainDset = New DataSet
            MainDset.Tables.Add(tDT)
        Else
            ' On later saves tDset goes into UpdData. OrgData, PreData and MasterDB keep what the
            ' first save or the opened file put there.
            MainDset.Tables("tDT").Rows(0)("UpdData") = DsetProtect.Serialize(tDset, CALTETRO_File_Password)
        End If
        DsetProtect.Save_XML_File(FilePath, MainDset, "", CALTETRO_File_Password)
        ' The same variable the open path sets, so it always names the file last saved or opened.
        GeoDsetPath = FilePath
        Return MainDset
    End Function

    ''' <summary>
    ''' Available only in geodatabase mode. It saves GeoDsetOrg with an Indices_ file name and
    ''' writes DBManageDset, schema included, to Layout.lay beside the executable.
    ''' </summary>
    Private Function StoreData() As Boolean
        If GeoDBMode = True Then
            Dim XMLfile As New SaveFileDialog
            XMLfile.Filter = "Hazard, Vulnerability and Risk Assessment(*.caltetro)|*.caltetro"
            XMLfile.InitialDirectory = Application.StartupPath
            XMLfile.FileName = "Indices_" + ConvertDate_andTime_ToLong(Now).ToString + ".caltetro"
            If XMLfile.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Save_Dataset(GeoDsetOrg, XMLfile.FileName)
                DBManageDset.WriteXml(Application.StartupPath + "\Layout.lay", XmlWriteMode.WriteSchema)
            End If
        End If
        ' The progress bar advances even when the dialog is cancelled or the mode is not
        ' geodatabase.
        ProBar.Value += 2
        Application.DoEvents()
    End Function
    ''' <summary>
    ''' Creates Hazard_Master from the hazard types in AZ_PhyExp and registers DB_Management rows
    ''' with expressions for susceptibility, adaptive and coping capacity, vulnerability, exposure,
    ''' risk and the settlement summaries. btnLoadDB_Click later turns these rows into computed
    ''' columns.
    ''' </summary>
    Function Add_Data_Into_DBManagement() As Boolean
        Dim Dt_Forumla, Df_Scores, Dsp_az As String

        Dim Hazard_Master As New DataTable("Hazard_Master")
        ' ToTable(True, ...) keeps one row per distinct hzd_type, and that single column is the
        ' whole of Hazard_Master.
        Hazard_Master = GeoDsetOrg.Tables("AZ_PhyExp").DefaultView().ToTable(True, "hzd_type")
        Hazard_Master.TableName = "Hazard_Master"
        GeoDsetOrg.Tables.Add(Hazard_Master)

        Dim mhz_Exposure As String = String.Empty
        Dim mhz_Calibra_Exp As String = String.Empty
        For Each drTemp As DataRow In Hazard_Master.Rows
            ' This is a substring test against the list. Example: 'fld' is found inside 'c3fld',
            ' while 'eqk' is not in this list and is skipped.
            If "c3ava,c3cun,c3cyc,c3lds,c3tsu,c3fld,c3dbf,c3flf,c3rem".Contains(drTemp.Item(0)) Then
                ' Example with fld and lds: mhz_Exposure sums the two c3 scores, each counted only
                ' when that hazard's exposure is not null and its score is not -1. mhz_Calibra_Exp
                ' counts how many of the two are exposed.
                mhz_Exposure &= IIf(mhz_Exposure = "", "", " + ") & "IIf([" & drTemp.Item(0) & "_exposure] Is Not Null and [c3" & drTemp.Item(0) & "] <> -1 , [c3" & drTemp.Item(0) & "], 0)"
                mhz_Calibra_Exp &= IIf(mhz_Calibra_Exp = "", "", " + ") & "IIf([" & drTemp.Item(0) & "_exposure] Is Not Null, 1, 0)"
            End If
        Next

        ' With no c3 hazard the sum and the count are 0, so the expressions below stay valid.
        If mhz_Calibra_Exp = "" Then
            mhz_Exposure = "0"
            mhz_Calibra_Exp = "0"
        End If

        Dim ec5 As String = String.Empty
        Dim ec_Exposure As String = String.Empty
        Dim ec_Calibra_Exp As String = String.Empty
        For Each drTemp As DataRow In Hazard_Master.Rows
            ' The same sum and count are built over the c6 set. ec_Calibra_Exp also joins the
            ' exposed hazard names into text such as " Flood, ", trimmed below.
            If "c6ava,c6cun,c6cyc,c6dbf,c6eqk,c6flf,c6fld,c6lds,c6rem,c6rkf,c6tsu".Contains(drTemp.Item(0)) Then
                ' The c6 list also covers eqk and rkf, which the c3 list lacks.
                ec5 &= IIf(ec5 = "", "", " + ") & "IIf([" & drTemp.Item(0) & "_exposure] Is Not Null and [c6" & drTemp.Item(0) & "] <> -1 , [c6" & drTemp.Item(0) & "], 0)"
                ec_Exposure &= IIf(ec_Exposure = "", "", " + ") & "IIf([" & drTemp.Item(0) & "_exposure] Is Not Null, 1, 0)"
                ec_Calibra_Exp &= IIf(ec_Calibra_Exp = "", "", " + ") & "IIf([" & drTemp.Item(0) & "_exposure] Is Not Null,' " & GetHazardName(drTemp.Item("hzd_type")) & ", ','')"
            End If
        Next
        ' Likewise with no c6 hazard: the sum and the count are 0 and the names empty text.
        If ec_Exposure = "" Then
            ec5 = "0"
            ec_Exposure = "0"
            ec_Calibra_Exp = "''"
        End If
        ' TRIM removes the outer spaces only. Example: ' A, ' followed by ' B, ' gives " A,  B, ",
        ' which becomes "A,  B,".
        ec_Calibra_Exp = "TRIM(" + ec_Calibra_Exp + ")"
        Dim tmpDrNew As DataRow = Hazard_Master.NewRow
        tmpDrNew(0) = "mhz"
        ' mhz is inserted at position 0 after both loops, so it adds no term of its own and comes
        ' first in every later pass and order.
        Hazard_Master.Rows.InsertAt(tmpDrNew, 0)
        AddField_InDataSet(Hazard_Master, "Hazard_Name", "System.String")

        Dim ScoredTables As String
        ' Scored per hazard in this order: Activity_Zone, then Living_Zone, then settlement. The
        ' settlement rows read the first two.
        ScoredTables = "Activity_Zone,Living_Zone,settlement"
        Dt_Forumla = String.Empty
        Df_Scores = String.Empty
        Dsp_az = String.Empty

        For Each dbRow As DataRow In DBManageDset.Tables("DB_Management").Select("Activity_Type='FOCUS' and Weightages is not null and Field_Name like 's%'")
            Dt_Forumla &= IIf(Dt_Forumla <> "", " + ", "") & "((" & dbRow("Field_Name") & "*" & dbRow("Weightages") & ")/100)"
        Next

        ' Builds settlement-level terms from averages over activity zones. Example: field c1a with
        ' weight 20 gives "((avg(child(set_az).c1a)*20)/100)".
        For Each dbRow As DataRow In DBManageDset.Tables("DB_Management").Select("Activity_Type='FOCUS' and Weightages is not null and Field_Name like 'c%'")
            Df_Scores &= IIf(Df_Scores <> "", " + ", "") & "((avg(child(set_az)." & dbRow("Field_Name") & ")*" & dbRow("Weightages") & ")/100)"
        Next
        ' The square brackets become avg(child(set_az).…) calls, and in the divisors each ", 1,"
        ' becomes ", 100,". The ratio is therefore the mean score over 100, weighted by 0.11111.
        ' Example: two exposed hazards scoring 60 and 80 give 140/200 = 0.7, adding about 0.0778.
        Df_Scores = "IIf( (" + mhz_Calibra_Exp.Replace("[", "avg(child(set_az).").Replace("]", ")") + ")= 0," + Df_Scores + "," + Df_Scores + " + (((" + mhz_Exposure.Replace("[", "avg(child(set_az).").Replace("]", ")") + ") / (" + mhz_Calibra_Exp.Replace("[", "avg(child(set_az).").Replace("]", ")").Replace(", 1,", ", 100,") + "))*0.11111) + (((" + ec5.Replace("[", "avg(child(set_az).").Replace("]", ")") + ") / (" + ec_Exposure.Replace("[", "avg(child(set_az).").Replace("]", ")").Replace(", 1,", ", 100,") + "))*0.11111))"
        For Each dbRow As DataRow In DBManageDset.Tables("DB_Management").Select("Activity_Type='FOCUS' and Weightages is not null and Field_Name like 'a%'")
            Dsp_az &= IIf(Dsp_az <> "", " + ", "") & "((" & dbRow("Field_Name") & "*" & dbRow("Weightages") & ")/100)"
        Next

        ' FocusIntIndex is the settlement expression above multiplied by a fixed factor.
        Add_Rows_Into_DBManagement(DBManageDset.Tables("DB_Management"), "settlement", "FocusIntIndex", "System.Double", "FOCUS' Intervention Capacity Index", "FOCUS' Intervention Capacity Index", True, "", "(" + Df_Scores + ")*1.525422695")

        For Each drTemp As DataRow In Hazard_Master.Rows
            drTemp("Hazard_Name") = GetHazardName(drTemp.Item("hzd_type"))
            For Each tmpTable As String In ScoredTables.Split(",")
                ' Prefix for columns taken from another table: Parent(az_lz). for Living_Zone,
                ' child(set_az). for settlement, and nothing for Activity_Zone.
                Dim tmp_Exp As String = IIf(tmpTable = "Living_Zone", "Parent(az_lz).", "") & IIf(tmpTable = "settlement", "child(set_az).", "")

                If drTemp.Item("hzd_type") = "mhz" And tmpTable = "Activity_Zone" Then
                    ' These are registered once, on the mhz row, because every hazard's
                    ' vulnerability reads mhz_Susceptibility and mhz_Adaptive_Capacity. Example:
                    ' all s scores at 100 give (100+100+100+100+100+100)/600 = 1.
                    Add_Rows_Into_DBManagement(DBManageDset.Tables("DB_Management"), tmpTable, drTemp.Item("hzd_type") & "_Susceptibility", "System.Double", "Susceptibility", "Susceptibility", True, "s1,s2,s3,s4,s5,s6", "(s1 + ((s2a*0.15)+(s2b*0.1)+(s2c*0.25)+(s2d*0.5)) + s3 + s4 + s5 + s6)/600")
                    Add_Rows_Into_DBManagement(DBManageDset.Tables("DB_Management"), tmpTable, drTemp.Item("hzd_type") & "_Adaptive_Capacity", "System.Double", "Adaptive Capacity", "Adaptive Capacity", True, "a1,a2,a3,a4,a5,a6", "((a1*0.1833333)+(a2*0.1833333)+(a3*0.1833333)+(((a4a+a4b+a4c+a4d+a4e+a4f+a4g+a4h)/8)*0.1833333) + (a5*0.1833333) + (((a6a+a6b+a6c)/3)*0.0833333))/100")

                ElseIf drTemp.Item("hzd_type") = "mhz" And tmpTable = "Living_Zone" Then
                    ' The living-zone susceptibility takes s1, s2a–s2d, s4 and s6 from the parent
                    ' activity zone and s3 and s5 from the living zone.
                    Add_Rows_Into_DBManagement(DBManageDset.Tables("DB_Management"), tmpTable, drTemp.Item("hzd_type") & "_Susceptibility", "System.Double", "Susceptibility", "Susceptibility", True, "ss124,s3,s5", "(Parent(az_lz).s1 + ((Parent(az_lz).s2a*0.15)+(Parent(az_lz).s2b*0.1)+(Parent(az_lz).s2c*0.25)+(Parent(az_lz).s2d*0.5)) + s3 + Parent(az_lz).s4 + s5 + Parent(az_lz).s6)/600")
                End If

                If tmpTable = "Activity_Zone" Then
                    ' Lists the fields this coping capacity uses, including the hazard's own c3
                    ' and c6 scores.
                    Dim Cus_Column As String = "c1a,c1b,c1c,c2a,c2b,c2c,c2d,c2e,c3" & drTemp.Item("hzd_type") & ",c4a,c4b,c4c,c4d,c5,c7,c8,c9,c6" & drTemp.Item("hzd_type")
                    Dim Df_Formula As String = ""
                    ' The seven-part base score with no hazard term. Example: every component at
                    ' 100 gives 700/700 = 1.
                    Dim tmpSR As String = "(((c1a*0.3) + (c1b*0.3) + (c1c*0.4)) + ((c2a + c2b + c2c + c2d + c2e) / 5) + ((c4a*0.3) + (c4b*0.3) + (c4c*0.3) + (c4d*0.1)) + (c5) + (c7) + (c8) + (c9))/700"
                    If drTemp.Item("hzd_type") = "mhz" Then
                        ' The mhz form adds the mean c3 and mean c6 scores over the exposed
                        ' hazards and divides by 900. Example: mean c3 70, mean c6 50 and the
                        ' other parts at 100 give 820/900, about 0.911.
                        Df_Formula = "(((c1a*0.3) + (c1b*0.3) + (c1c*0.4)) + ((c2a + c2b + c2c + c2d + c2e)/5) + (((" & mhz_Exposure & ") / (" & mhz_Calibra_Exp & ") + 0)) + ((c4a*0.3) + (c4b*0.3) + (c4c*0.3) + (c4d*0.1)) +  (c5) + ((" + ec5 + ") / (" + ec_Exposure + ")) +  (c7) + (c8) + (c9) )/900"
                        Df_Formula = "IIf( (" + mhz_Calibra_Exp + ")= 0," + tmpSR + "," + Df_Formula + ")"
                    ElseIf "c3ava,c3cun,c3cyc,c3lds,c3tsu,c3fld,c3dbf,c3flf,c3rem".Contains("c3" & drTemp.Item("hzd_type")) Then
                        ' For one c3 hazard, the c3 and c6 terms are added when that hazard is
                        ' exposed, and the divisor grows from 700 to 900. Example: fld exposed
                        ' with c3fld 60 and c6fld -1 gives a c6 term of 0, yet still divides by
                        ' 900.
                        Df_Formula = "(((c1a*0.3) + (c1b*0.3) + (c1c*0.4)) + ((c2a + c2b + c2c + c2d + c2e)/5) + (IIf([" & drTemp.Item("hzd_type") & "_exposure] Is Not Null and [c3" & drTemp.Item("hzd_type") & "] <> -1 , [c3" & drTemp.Item("hzd_type") & "], 0)) " & "+ ((c4a*0.3) + (c4b*0.3) + (c4c*0.3) + (c4d*0.1)) + " & " (c5) + (c7) + (c8) + (c9) + (IIf([" & drTemp.Item("hzd_type") & "_exposure] Is Not Null and [c6" & drTemp.Item("hzd_type") & "] <> -1 , [c6" & drTemp.Item("hzd_type") & "], 0)))/IIf([" & drTemp.Item("hzd_type") & "_exposure] Is Not Null, 900, 700)"
                    ElseIf "c6rkf,c6eqk".Contains("c6" & drTemp.Item("hzd_type")) Then
                        ' eqk and rkf have only a c6 score, so exposure adds one term and a
                        ' divisor of 800 instead of 700.
                        Df_Formula = "(((c1a*0.3) + (c1b*0.3) + (c1c*0.4)) + ((c2a + c2b + c2c + c2d + c2e)/5) + ((c4a*0.3) + (c4b*0.3) + (c4c*0.3) + (c4d*0.1)) +  (c5) + (c7) + (c8) + (c9) + (IIf([" & drTemp.Item("hzd_type") & "_exposure] Is Not Null and [c6" & drTemp.Item("hzd_type") & "] <> -1 , [c6" & drTemp.Item("hzd_type") & "], 0)))/IIf([" & drTemp.Item("hzd_type") & "_exposure] Is Not Null, 800, 700)"
                    Else
                        ' Hazards in neither list use the base score unchanged.
                        Df_Formula = tmpSR
                    End If

                    Add_Rows_Into_DBManagement(DBManageDset.Tables("DB_Management"), tmpTable, drTemp.Item("hzd_type") & "_Coping_Capacity", "System.Double", GetHazardName(drTemp.Item("hzd_type")) + " Coping Capacity", "Coping Capacity of " + GetHazardName(drTemp.Item("hzd_type")), True, Cus_Column, Df_Formula)
                ElseIf "Living_Zone".Contains(tmpTable) Then
                    ' Living zones take the coping capacity of their parent activity zone.
                    Add_Rows_Into_DBManagement(DBManageDset.Tables("DB_Management"), tmpTable, drTemp.Item("hzd_type") & "_Coping_Capacity", "System.Double", GetHazardName(drTemp.Item("hzd_type")) + " Coping Capacity", "Coping Capacity of " + GetHazardName(drTemp.Item("hzd_type")), True, "", tmp_Exp & drTemp.Item("hzd_type") & "_Coping_Capacity")

                ElseIf "settlement".Contains(tmpTable) Then
                    ' A settlement's coping capacity is the average over its activity zones.
                    Add_Rows_Into_DBManagement(DBManageDset.Tables("DB_Management"), tmpTable, drTemp.Item("hzd_type") & "_Coping_Capacity", "System.Double", GetHazardName(drTemp.Item("hzd_type")) + " Coping Capacity", "Coping Capacity of " + GetHazardName(drTemp.Item("hzd_type")), True, "", "avg(" + tmp_Exp & drTemp.Item("hzd_type") & "_Coping_Capacity)")
                End If
                Dim tmp_Exp1, tmp_Exp2 As String
                tmp_Exp1 = IIf(tmpTable = "settlement", "child(set_az).", "")
                tmp_Exp2 = IIf(tmpTable = "settlement", "child(set_az).", "") & IIf(tmpTable = "Activity_Zone", "child.", "")
                ' For activity and living zones this is (susceptibility + (1 - coping) + (1 -
                ' adaptive)) / 3. Example: 0.5, 0.6 and 0.7 give (0.5 + 0.4 + 0.3) / 3 = 0.4.
                ' Settlements average their activity zones.
                Add_Rows_Into_DBManagement(DBManageDset.Tables("DB_Management"), tmpTable, drTemp.Item("hzd_type") & "_Vulnerability", "System.Double", GetHazardName(drTemp.Item("hzd_type")) + " Vulnerability", "Vulnerability of " + GetHazardName(drTemp.Item("hzd_type")), True, drTemp.Item("hzd_type") & "_Coping_Capacity,mhz_Adaptive_Capacity,mhz_Susceptibility", IIf(tmpTable = "settlement", "avg(child(set_az)." & drTemp.Item("hzd_type") & "_Vulnerability)", "(mhz_Susceptibility + (1 - " & drTemp.Item("hzd_type") & "_Coping_Capacity) + (1 - mhz_Adaptive_Capacity))/3"))
                If tmpTable = "settlement" Then
                    ' Settlement exposure is 0.2 × the average activity-zone exposure plus 0.8 ×
                    ' the sum of living-zone calibration exposures, or plus 0 when every living
                    ' zone value is null. Example: 0.5 with living zones 0.3 and 0.2 gives 0.1 +
                    ' 0.4 = 0.5.
                    Add_Rows_Into_DBManagement(DBManageDset.Tables("DB_Management"), tmpTable, drTemp.Item("hzd_type") & "_Exposure", "System.Double", GetHazardName(drTemp.Item("hzd_type")) + " Exposure", "Exposure of " + GetHazardName(drTemp.Item("hzd_type")), True, "", IIf(tmpTable = "settlement", "avg(child(set_az)." & drTemp.Item("hzd_type") & "_Exposure) * 0.2 + iif(Avg(child(set_lz)." & drTemp.Item("hzd_type") & "_Calibration_Exposure) is not null, SUM(child(set_lz)." & drTemp.Item("hzd_type") & "_Calibration_Exposure) * 0.8,0)", ""))
                    Add_Rows_Into_DBManagement(DBManageDset.Tables("DB_Management"), tmpTable, drTemp.Item("hzd_type") & "_Risk", "System.Double", GetHazardName(drTemp.Item("hzd_type")) + " Risk", "Risk of " + GetHazardName(drTemp.Item("hzd_type")), True, drTemp.Item("hzd_type") & "_Exposure", "avg(child(set_az)." & drTemp.Item("hzd_type") & "_Risk) * 0.2 + iif(Avg(child(set_lz)." & drTemp.Item("hzd_type") & "_Calibration_Risk) is not null, SUM(child(set_lz)." & drTemp.Item("hzd_type") & "_Calibration_Risk) * 0.8,0)")
                    If drTemp.Item("hzd_type") = "mhz" Then
                        ' Risks above 0.6 read High, above 0.3 up to 0.6 read Medium, and 0.3 or
                        ' less read Low. Example: 0.45 gives Medium.
                        Add_Rows_Into_DBManagement(DBManageDset.Tables("DB_Management"), tmpTable, drTemp.Item("hzd_type") & "_Risk_Scale", "System.String", GetHazardName(drTemp.Item("hzd_type")) + " Risk in Scale", "Risk scale of " + GetHazardName(drTemp.Item("hzd_type")), True, drTemp.Item("hzd_type") & "_Risk", "iif(" & drTemp.Item("hzd_type") & "_Risk > 0.6, 'High','') + iif(" & drTemp.Item("hzd_type") & "_Risk <= 0.6 and " & drTemp.Item("hzd_type") & "_Risk > 0.3, 'Medium','') + iif(" & drTemp.Item("hzd_type") & "_Risk <= 0.3, 'Low','')")

                        Add_Rows_Into_DBManagement(DBManageDset.Tables("DB_Management"), tmpTable, "Village_Priority_Rank", "System.Int64", "Village Priority Rank", "Village Priority Rank based on Multi Hazard Risk", True, drTemp.Item("hzd_type") & "_Risk", "")

                    End If

                Else
                    ' With an empty expression, btnLoadDB_Click keeps a loaded exposure column as
                    ' it is and does not make it computed.
                    Add_Rows_Into_DBManagement(DBManageDset.Tables("DB_Management"), tmpTable, drTemp.Item("hzd_type") & "_Exposure", "System.Double", GetHazardName(drTemp.Item("hzd_type")) + " Exposure", "Exposure of " + GetHazardName(drTemp.Item("hzd_type")), True, "", "")
                    ' Risk is exposure × vulnerability. Example: 0.5 × 0.4 = 0.2.
                    Add_Rows_Into_DBManagement(DBManageDset.Tables("DB_Management"), tmpTable, drTemp.Item("hzd_type") & "_Risk", "System.Double", GetHazardName(drTemp.Item("hzd_type")) + " Risk", "Risk of " + GetHazardName(drTemp.Item("hzd_type")), True, drTemp.Item("hzd_type") & "_Exposure," & drTemp.Item("hzd_type") & "_Vulnerability", drTemp.Item("hzd_type") & "_Exposure * " & drTemp.Item("hzd_type") & "_Vulnerability")

                    If tmpTable = "Living_Zone" Then
                        ' Scales the living-zone risk by p1 over the parent's Total_Population.
                        ' Example: risk 0.2, p1 200 and a total of 1000 give 0.04, which the
                        ' settlement then sums.
                        Add_Rows_Into_DBManagement(DBManageDset.Tables("DB_Management"), tmpTable, drTemp.Item("hzd_type") & "_Calibration_Risk", "System.Double", GetHazardName(drTemp.Item("hzd_type")) + " Calibration Risk", " Calibration Risk of " + GetHazardName(drTemp.Item("hzd_type")), True, drTemp.Item("hzd_type") & "_Exposure," & drTemp.Item("hzd_type") & "_Vulnerability", "((" & drTemp.Item("hzd_type") & "_Exposure * " & drTemp.Item("hzd_type") & "_Vulnerability) * p1)/Parent(az_lz).Total_Population")
                    End If

                    If tmpTable = "Living_Zone" Then
                        ' Scales exposure the same way, feeding the settlement exposure sum above.
                        Add_Rows_Into_DBManagement(DBManageDset.Tables("DB_Management"), tmpTable, drTemp.Item("hzd_type") & "_Calibration_Exposure", "System.Double", GetHazardName(drTemp.Item("hzd_type")) + " Calibration Exposure", "Calibration Exposure of " + GetHazardName(drTemp.Item("hzd_type")), True, drTemp.Item("hzd_type") & "_Exposure", "((" & drTemp.Item("hzd_type") & "_Exposure) * p1)/Parent(az_lz).Total_Population")
                    End If
                End If
            Next
        Next

        ' fir is appended after FocusIntIndex has been built, so it only affects TotHazard
        ' and Hazard_Name.
        If Hazard_Master.Select("hzd_type='fir'").Length > 0 Then
            ec_Calibra_Exp += " + IIf([fir_exposure] Is Not Null,' Fire, ','')"
            ec_Exposure += " + " + "IIf([fir_exposure] Is Not Null, 1, 0)"
        End If

        ' TotHazard counts the exposed hazards in the c6 list, plus fir, as a Byte.
        Add_Rows_Into_DBManagement(DBManageDset.Tables("DB_Management"), "settlement", "TotHazard", "System.Byte", "Prone to Hazards (No)", "No of hazards", True, "", ec_Exposure)
        Add_Rows_Into_DBManagement(DBManageDset.Tables("DB_Management"), "settlement", "Hazard_Name", "System.String", "Prone to Hazards (Name)", "Name of the hazards village prone to", True, "", ec_Calibra_Exp)


        Return True
    End Function
    ''' <summary>
    ''' Fills the caller's table in place and returns that same table. A Nothing list makes the For
    ''' Each throw.
    ''' </summary>
    Public Shared Function ConvertToDataTable(Of T)(ByVal listData As IList(Of T), ByVal tDT As DataTable) As DataTable
        ' Each element adds one row, holding its properties in the columns of the same name.
        For Each element As T In listData
            'Create DataRow
            Dim tRow As DataRow = tDT.NewRow
            For Each pi As PropertyInfo In GetType(T).GetProperties()
                ' Properties with no column of the same name are skipped, and a Nothing value is
                ' stored as DBNull.
                If tDT.Columns.Contains(pi.Name) Then tRow(pi.Name) = If(pi.GetValue(element, Nothing), DBNull.Value)
            Next
            tDT.Rows.Add(tRow)
        Next

        Return tDT
    End Function
    ''' <summary>
    ''' Each row is only marked deleted, or removed outright if it was newly added. Nothing reaches
    ''' a database until the table is saved.
    ''' </summary>
    Public Shared Sub rowsDelete(ByVal rows As IEnumerable(Of DataRow))
        For Each row In rows
            row.Delete()
            Application.DoEvents()
        Next
    End Sub
    ''' <summary>
    ''' SetAdded works only on rows in the Unchanged state and throws for any other. Rows marked
    ''' this way count as inserts when the table is next saved.
    ''' </summary>
    Public Shared Sub SetAdded_ToRows(ByVal rows As IEnumerable(Of DataRow))
        For Each row In rows
            row.SetAdded()
            Application.DoEvents()
        Next
    End Sub
    ''' <summary>
    ''' Builds a table named "temp" by reflection, keeping the property names unchanged. A null
    ''' sequence gives an empty table, and errors are not caught.
    ''' </summary>
    Public Function LINQToDataTable(Of T)(varlist As IEnumerable(Of T)) As DataTable
        Dim dtReturn As New DataTable("temp")
        Dim oProps As PropertyInfo() = Nothing
        If varlist Is Nothing Then Return dtReturn
        For Each rec As T In varlist
            Application.DoEvents()
            If oProps Is Nothing Then
                ' The columns come from the first element's runtime type, and a Nullable(Of T) is
                ' unwrapped to T.
                oProps = DirectCast(rec.[GetType](), Type).GetProperties
                For Each pi As PropertyInfo In oProps
                    Dim colType As Type = pi.PropertyType
                    If (colType.IsGenericType) AndAlso (colType.GetGenericTypeDefinition() Is GetType(Nullable(Of ))) Then colType = colType.GetGenericArguments()(0)
                    dtReturn.Columns.Add(New DataColumn(pi.Name, colType))
                Next
            End If
            Dim dr As DataRow = dtReturn.NewRow()
            For Each pi As PropertyInfo In oProps
                dr(pi.Name) = If(pi.GetValue(rec, Nothing) Is Nothing, DBNull.Value, pi.GetValue(rec, Nothing))
            Next
            dtReturn.Rows.Add(dr)
        Next
        Return dtReturn
    End Function


    Private Sub frmDBSelection_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Nothing when the form is not an MDI child.
        FrmMeMdi = Me.MdiParent
    End Sub

    Private Sub rbOLD_DB_CheckedChanged(sender As Object, e As EventArgs) Handles rbOLD_DB.CheckedChanged
        ' An opened .caltetro file already holds its results, so the calculation type does not apply.
        grpCalType.Enabled = False
    End Sub

    Private Sub rbGeoDB_CheckedChanged(sender As Object, e As EventArgs) Handles rbGeoDB.CheckedChanged
        ' Selecting the geodatabase source re-enables the calculation options, whose
        ' rbMH_NonSeismic setting the import reads.
        grpCalType.Enabled = True
    End Sub

    Protected Overrides Function ProcessKeyPreview(ByRef m As System.Windows.Forms.Message) As Boolean
        ' &H100 is the Windows key-down message. Other messages and keys pass to the base class.
        If m.Msg = &H100 Then
            Dim e As Keys = CType(m.WParam, Keys)
            If e = Keys.F12 Then
                Dim msg As Object = MessageBox.Show("Would you like to include Lat/Long?", "Question", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                ' DialogResult.Yes converts to the text "Yes".
                If msg.ToString = "Yes" Then
                    IsLatLongRequired = True
                Else
                    IsLatLongRequired = False
                End If
                ' Returning True consumes F12, so no control on the form receives it.
                Return True
            End If
        End If
        Return MyBase.ProcessKeyPreview(m)
    End Function




End Class
