-- caltetro.db, the program's local database, as a plain SQLite script:
--     sqlite3 caltetro.db < caltetro.sql
-- Declared types follow the Access types the program expects: INTEGER/INT = Long (Int32),
-- SMALLINT = Integer (Int16), TINYINT = Byte, DOUBLE = Double, TEXT/VARCHAR = String,
-- DATETIME = Date/Time, BIT = Yes/No, BLOB = geometry shape buffers. The Access stored queries
-- are the views of the same names.
BEGIN TRANSACTION;

-- ===== Geodatabase tables =====
-- frmDBSelection imports the geodatabase layers into DataTables of these names, empties each
-- table (Delete * from) and writes the rows back (UpdateDataTable, which skips columns a table
-- lacks). Activity_Zone_Info is stored as vuln_param_stlmnt and Living_Zone_Info as
-- vuln_param_lz. Point layers carry LatY/LongX instead of a shape buffer.
CREATE TABLE Adm0 (OBJECTID INTEGER, ctr VARCHAR(10), adm0_n_en VARCHAR(100), SHAPE_Length DOUBLE, SHAPE_Area DOUBLE, SHAPE BLOB);
CREATE TABLE Adm1 (OBJECTID INTEGER, DORVOMEX_ID INTEGER, adm1_id INTEGER, adm1_n_en VARCHAR(100), ctr VARCHAR(10), SHAPE_Length DOUBLE, SHAPE_Area DOUBLE, SHAPE BLOB);
CREATE TABLE Adm2 (OBJECTID INTEGER, dorvomex_id INTEGER, adm1_id INTEGER, adm2_n_en VARCHAR(100), hq_n_en VARCHAR(100), ctr VARCHAR(10), SHAPE_Length DOUBLE, SHAPE_Area DOUBLE, SHAPE BLOB);
CREATE TABLE settlement (OBJECTID INTEGER, dorvomex_id INTEGER, dorvomex_dist_id INTEGER, stlmnt_n_en VARCHAR(100), caltetro_status VARCHAR(20), ctr VARCHAR(10), LatY DOUBLE, LongX DOUBLE);
CREATE TABLE activity_zone (OBJECTID INTEGER, local_id INTEGER, dorvomex_id INTEGER, az_n_en VARCHAR(100), ctr VARCHAR(10), SHAPE_Length DOUBLE, SHAPE_Area DOUBLE, SHAPE BLOB);
CREATE TABLE living_zone (OBJECTID INTEGER, local_id INTEGER, lz_id INTEGER, dorvomex_id INTEGER, lz_n_en VARCHAR(100), ctr VARCHAR(10), SHAPE_Length DOUBLE, SHAPE_Area DOUBLE, SHAPE BLOB);
CREATE TABLE vuln_param_stlmnt (OBJECTID INTEGER, dorvomex_id INTEGER, s1 SMALLINT, s2a SMALLINT, s2b SMALLINT, s2c SMALLINT, s2d SMALLINT, s4 SMALLINT, s6 SMALLINT, c1a SMALLINT, c1b SMALLINT, c1c SMALLINT, c2a SMALLINT, c2b SMALLINT, c2b_a VARCHAR(100), c2c SMALLINT, c2d SMALLINT, c2e SMALLINT, c3ava SMALLINT, c3cun SMALLINT, c3cyc SMALLINT, c3lds SMALLINT, c3tsu SMALLINT, c3fld SMALLINT, c3dbf SMALLINT, c3flf SMALLINT, c3rem SMALLINT, c4a SMALLINT, c4b SMALLINT, c4c SMALLINT, c4d SMALLINT, c5 SMALLINT, c6ava SMALLINT, c6cun SMALLINT, c6cyc SMALLINT, c6dbf SMALLINT, c6eqk SMALLINT, c6flf SMALLINT, c6fld SMALLINT, c6lds SMALLINT, c6rem SMALLINT, c6rkf SMALLINT, c6tsu SMALLINT, c7 SMALLINT, c8 SMALLINT, c9 SMALLINT, a1 SMALLINT, a2 SMALLINT, a3 SMALLINT, a4a SMALLINT, a4b SMALLINT, a4c SMALLINT, a4d SMALLINT, a4e SMALLINT, a4f SMALLINT, a4g SMALLINT, a4h SMALLINT, a5 SMALLINT, a6a SMALLINT, a6b SMALLINT, a6c SMALLINT, cdate DATETIME, udate DATETIME);
CREATE TABLE vuln_param_lz (OBJECTID INTEGER, lz_id INTEGER, p1 INTEGER, p2a INTEGER, p2b INTEGER, p2c INTEGER, p2d INTEGER, p2e INTEGER, p2f INTEGER, p2g INTEGER, h1a INTEGER, h1b INTEGER, h1c INTEGER, h1d INTEGER, h1e INTEGER, cdate DATETIME);
CREATE TABLE hazard_zone (OBJECTID INTEGER, hzdz_id VARCHAR(50), site_name VARCHAR(100), hzd_type VARCHAR(3), return_period VARCHAR(20), intensity VARCHAR(20), intensity_desc VARCHAR(255), mplan SMALLINT, ctr VARCHAR(10), SHAPE_Area DOUBLE, SHAPE BLOB);
CREATE TABLE AZ_PhyExp (dorvomex_id INTEGER, hzdz_id VARCHAR(50), hzd_type VARCHAR(3), return_period VARCHAR(20), intensity VARCHAR(20), SHAPE_Length DOUBLE, SHAPE_Area DOUBLE, SHAPE BLOB);
CREATE TABLE LZ_Exposure (OBJECTID INTEGER, dorvomex_id INTEGER, LZ_HZ_ID VARCHAR(100), lz_id INTEGER, lz_n_en VARCHAR(100), hzdz_id VARCHAR(50), site_name VARCHAR(100), hzd_type VARCHAR(3), return_period VARCHAR(20), intensity VARCHAR(20), PopExposed INTEGER, ctr VARCHAR(10), SHAPE_Length DOUBLE, SHAPE_Area DOUBLE, SHAPE BLOB);
CREATE TABLE Infrastructure (OBJECTID INTEGER, Inf_ID VARCHAR(50), name VARCHAR(100), use SMALLINT, sub_use VARCHAR(100), use_by VARCHAR(100), type SMALLINT, occupancy SMALLINT, rank SMALLINT, is_safe_haven SMALLINT, ctr VARCHAR(10), SF_OBJECTID INTEGER, SF1_OBJECTID INTEGER, LatY DOUBLE, LongX DOUBLE);
CREATE TABLE Infra_exposure (OBJECTID INTEGER, Inf_ID VARCHAR(50), name VARCHAR(100), use SMALLINT, sub_use VARCHAR(100), use_by VARCHAR(100), type SMALLINT, occupancy SMALLINT, rank SMALLINT, is_safe_haven SMALLINT, ctr VARCHAR(10), FID_hazard_zone INTEGER, FID_activity_zone INTEGER, LatY DOUBLE, LongX DOUBLE);
-- One row per hazard type of AZ_PhyExp plus mhz (Add_Data_Into_DBManagement).
CREATE TABLE Hazard_Master (hzd_type VARCHAR(3), Hazard_Name VARCHAR(50), DashboardOrder TINYINT, ExportOrder TINYINT);
-- BuildAZDataTable: vuln_param_stlmnt with every coded field (DB_Management.ListItemTable)
-- turned into its display text, read back by the Analysis query as activity_zone1.*.
CREATE TABLE activity_zone1 (dorvomex_id INTEGER, s1 VARCHAR(100), s2a VARCHAR(100), s2b VARCHAR(100), s2c VARCHAR(100), s2d VARCHAR(100), s4 VARCHAR(100), s6 VARCHAR(100), c1a VARCHAR(100), c1b VARCHAR(100), c1c VARCHAR(100), c2a VARCHAR(100), c2b VARCHAR(100), c2b_a VARCHAR(100), c2c VARCHAR(100), c2d VARCHAR(100), c2e VARCHAR(100), c3ava VARCHAR(100), c3cun VARCHAR(100), c3cyc VARCHAR(100), c3lds VARCHAR(100), c3tsu VARCHAR(100), c3fld VARCHAR(100), c3dbf VARCHAR(100), c3flf VARCHAR(100), c3rem VARCHAR(100), c4a VARCHAR(100), c4b VARCHAR(100), c4c VARCHAR(100), c4d VARCHAR(100), c5 VARCHAR(100), c6ava VARCHAR(100), c6cun VARCHAR(100), c6cyc VARCHAR(100), c6dbf VARCHAR(100), c6eqk VARCHAR(100), c6flf VARCHAR(100), c6fld VARCHAR(100), c6lds VARCHAR(100), c6rem VARCHAR(100), c6rkf VARCHAR(100), c6tsu VARCHAR(100), c7 VARCHAR(100), c8 VARCHAR(100), c9 VARCHAR(100), a1 SMALLINT, a2 SMALLINT, a3 SMALLINT, a4a VARCHAR(100), a4b VARCHAR(100), a4c VARCHAR(100), a4d VARCHAR(100), a4e VARCHAR(100), a4f VARCHAR(100), a4g VARCHAR(100), a4h VARCHAR(100), a5 SMALLINT, a6a SMALLINT, a6b SMALLINT, a6c SMALLINT, cdate DATETIME, udate DATETIME);

-- ===== Masters =====
-- Field metadata. Tables/Field_Name/DataType/ExecuteScript/DisplayOrder drive the score columns
-- (DataColumn expressions, applied in Tables, DisplayOrder order; the rows added at run time by
-- Add_Rows_Into_DBManagement get DisplayOrder XX001..., so the rows here sort before them).
-- Display_Name/Caption/ReadOnly/VisibleField/dgvColumnType/List* build the grid columns;
-- Activity_Type/Activity_Name/Weightages/PositiveValue/ValueField describe FOCUS interventions;
-- OrgTables and the Valid*/Required*/Allow*/IssuesType columns drive frmDataValidation.
CREATE TABLE DB_Management (Tables VARCHAR(50), Field_Name VARCHAR(64), DataType VARCHAR(50), Display_Name VARCHAR(255), Caption VARCHAR(255), ReadOnly BIT, TrigerField VARCHAR(255), ExecuteScript TEXT, DisplayOrder VARCHAR(10), VisibleField BIT, dgvColumnType VARCHAR(20), ListItemTable VARCHAR(50), ListValueField VARCHAR(50), ListDisplayField VARCHAR(50), Activity_Type VARCHAR(20), Activity_Name VARCHAR(255), Weightages DOUBLE, PositiveValue INTEGER, ValueField BIT, OrgTables VARCHAR(255), RequiredField BIT, ValidationField BIT, AllowNullValue BIT, ValidMinValue DOUBLE, ValidMaxValue DOUBLE, ValidValue VARCHAR(255), InvalidValue VARCHAR(255), IssuesType VARCHAR(20));
-- Columns offered by frmCustomized; FieldName must stay the second column (ItemArray(1)).
CREATE TABLE Analysis_Man (ID INTEGER PRIMARY KEY AUTOINCREMENT, FieldName VARCHAR(255), DisplayName VARCHAR(255), InfoType VARCHAR(20), SortOrder VARCHAR(10));
-- One row per hazard type: HazardName names the Analysis* columns (frmCustomized), Weightage
-- weights the hazard in the multi hazard (mhz) exposure.
CREATE TABLE Hazard_Weightages (hzd_type VARCHAR(3), HazardName VARCHAR(50), Weightage DOUBLE);
-- Code lists (NCode, Display); refreshed from the geodatabase's coded-value domains in
-- Server_Base mode. NCode is SMALLINT like the coded fields, so combo values match.
CREATE TABLE TertiaryCare_Facilities (NCode SMALLINT, Display VARCHAR(100));
CREATE TABLE EmergencyStock (NCode SMALLINT, Display VARCHAR(100));
CREATE TABLE Positive_Bool (NCode SMALLINT, Display VARCHAR(100));
CREATE TABLE Positive_Bool_New (NCode SMALLINT, Display VARCHAR(100));
CREATE TABLE Admin_Distance (NCode SMALLINT, Display VARCHAR(100));
CREATE TABLE Food_Insecurity (NCode SMALLINT, Display VARCHAR(100));
CREATE TABLE SafeHaven_Master (NCode SMALLINT, Display VARCHAR(100));
CREATE TABLE InfraRank_Master (NCode SMALLINT, Display VARCHAR(100));
CREATE TABLE InfraUse_Master (NCode SMALLINT, Display VARCHAR(100));
CREATE TABLE Mitigation_Plan (NCode SMALLINT, Display VARCHAR(100));
CREATE TABLE CALTETRO_Status (NCode VARCHAR(20), Display VARCHAR(100));
CREATE TABLE Urban_Rural (NCode SMALLINT, Display VARCHAR(100));
CREATE TABLE InfOwnershipType (NCode SMALLINT, Display VARCHAR(100));
CREATE TABLE SettlementType (NCode SMALLINT, Display VARCHAR(100));
CREATE TABLE User_Master (User_NCode INT PRIMARY KEY, Restriction_NCode INT, User_ACode VARCHAR(8), User_Name VARCHAR(40), Passwords VARCHAR(10), ActiveFlag BIT, User_Management BIT, EntAddNew BIT, EntEdit BIT, EntDelete BIT, EntFind_View BIT, EntPrintPreview BIT, EntPrint BIT, Remarks VARCHAR(50), Create_User VARCHAR(8), Create_Date DATETIME, Modify_User VARCHAR(8), Modify_Date DATETIME);
-- Weather monitoring (WMP): same columns as the central WMS/WeatherDB table (central.sql). ID is
-- an AutoNumber, as WMP.MergeTables adds rows without one; the uploads renumber it centrally.
CREATE TABLE WMP (ID INTEGER PRIMARY KEY AUTOINCREMENT, Global_ID VARCHAR(50), dorvomex_id VARCHAR(50), District_Name VARCHAR(100), Observation_Date DATETIME, avalanche_occurs VARCHAR(3), snow_depth DOUBLE, snowfall_amount DOUBLE, is_snowfall_rate_greater VARCHAR(3), wind_speed DOUBLE, wind_direction VARCHAR(50), max_temperature DOUBLE, min_temperature DOUBLE, freezing_mountain_top VARCHAR(3), did_it_rain VARCHAR(3), rainfall_amount DOUBLE, Entry_By VARCHAR(10), Entry_Date DATETIME, Modify_By VARCHAR(10), Modify_Date DATETIME, Remarks_CountryTeam VARCHAR(255), Remarks_Consultant VARCHAR(255));
-- Column order matters: FrmWMP_Entry reads ItemArray(2) as DORVOMEX_ID and ItemArray(5) as District.
-- ctr_vlg is "<country>-<sheet name>" of the WMP workbooks.
CREATE TABLE WM_Vlg_Master (ID INT, Country VARCHAR(2), DORVOMEX_ID VARCHAR(20), Village_Name VARCHAR(100), ctr_vlg VARCHAR(100), District VARCHAR(100));
CREATE TABLE WMP_DB_Management (Table_Name VARCHAR(50), Column_Name VARCHAR(64), Column_Caption VARCHAR(100), Data_Type VARCHAR(50), dgvColumnType VARCHAR(20), ComboBox_Item VARCHAR(255), ReadOnly BIT, VisibleField BIT, dgv_Column_Width INT, DisplayOrder INT);

-- ===== Stored queries (views) =====
-- Hazard exposure weights of one AZ_PhyExp / LZ_Exposure piece: intensity (high 1, medium 0.6,
-- low 0.3) times return period (frequent 0.9, generational 0.6, rare 0.3), so one hazard's
-- exposure runs 0 to 0.9, the scale frmIndices' dashboard uses.
CREATE VIEW AZ_Exp_Weighted AS SELECT e.dorvomex_id, e.hzdz_id, e.hzd_type, e.SHAPE_Area * (CASE lower(e.intensity) WHEN 'high' THEN 1.0 WHEN 'medium' THEN 0.6 WHEN 'low' THEN 0.3 ELSE 0 END) * (CASE lower(e.return_period) WHEN 'frequent' THEN 0.9 WHEN 'generational' THEN 0.6 WHEN 'rare' THEN 0.3 ELSE 0 END) AS Wt_Area FROM AZ_PhyExp AS e;
CREATE VIEW LZ_Exp_Weighted AS SELECT e.dorvomex_id, e.lz_id, e.hzd_type, e.PopExposed * (CASE lower(e.intensity) WHEN 'high' THEN 1.0 WHEN 'medium' THEN 0.6 WHEN 'low' THEN 0.3 ELSE 0 END) * (CASE lower(e.return_period) WHEN 'frequent' THEN 0.9 WHEN 'generational' THEN 0.6 WHEN 'rare' THEN 0.3 ELSE 0 END) AS Wt_Pop FROM LZ_Exposure AS e;

-- Exposure of each activity zone to each hazard: weighted exposed area / zone area (null when
-- not exposed). mhz_Exposure adds up all hazards with their Hazard_Weightages (0 to 3 on the
-- dashboard). Joined as c.* to activity_zone (frmDBSelection), so only dorvomex_id repeats.
CREATE VIEW az_exposure_Qry AS SELECT w.dorvomex_id,
  SUM(CASE WHEN w.hzd_type = 'cyc' THEN w.Wt_Area END) / a.SHAPE_Area AS cyc_Exposure,
  SUM(CASE WHEN w.hzd_type = 'tsu' THEN w.Wt_Area END) / a.SHAPE_Area AS tsu_Exposure,
  SUM(CASE WHEN w.hzd_type = 'fld' THEN w.Wt_Area END) / a.SHAPE_Area AS fld_Exposure,
  SUM(CASE WHEN w.hzd_type = 'cun' THEN w.Wt_Area END) / a.SHAPE_Area AS cun_Exposure,
  SUM(CASE WHEN w.hzd_type = 'ava' THEN w.Wt_Area END) / a.SHAPE_Area AS ava_Exposure,
  SUM(CASE WHEN w.hzd_type = 'dbf' THEN w.Wt_Area END) / a.SHAPE_Area AS dbf_Exposure,
  SUM(CASE WHEN w.hzd_type = 'flf' THEN w.Wt_Area END) / a.SHAPE_Area AS flf_Exposure,
  SUM(CASE WHEN w.hzd_type = 'rem' THEN w.Wt_Area END) / a.SHAPE_Area AS rem_Exposure,
  SUM(CASE WHEN w.hzd_type = 'rkf' THEN w.Wt_Area END) / a.SHAPE_Area AS rkf_Exposure,
  SUM(CASE WHEN w.hzd_type = 'eqk' THEN w.Wt_Area END) / a.SHAPE_Area AS eqk_Exposure,
  SUM(CASE WHEN w.hzd_type = 'bnk' THEN w.Wt_Area END) / a.SHAPE_Area AS bnk_Exposure,
  SUM(CASE WHEN w.hzd_type = 'ufl' THEN w.Wt_Area END) / a.SHAPE_Area AS ufl_Exposure,
  SUM(CASE WHEN w.hzd_type = 'lds' THEN w.Wt_Area END) / a.SHAPE_Area AS lds_Exposure,
  SUM(CASE WHEN w.hzd_type = 'drg' THEN w.Wt_Area END) / a.SHAPE_Area AS drg_Exposure,
  SUM(CASE WHEN w.hzd_type = 'fir' THEN w.Wt_Area END) / a.SHAPE_Area AS fir_Exposure,
  SUM(w.Wt_Area * h.Weightage) / a.SHAPE_Area AS mhz_Exposure
FROM (AZ_Exp_Weighted AS w INNER JOIN activity_zone AS a ON w.dorvomex_id = a.dorvomex_id) INNER JOIN Hazard_Weightages AS h ON w.hzd_type = h.hzd_type
GROUP BY w.dorvomex_id, a.SHAPE_Area;

-- Exposure of each living zone: weighted exposed population / living zone population (p1).
-- Joined as c.* to living_zone, so dorvomex_id and lz_id repeat.
CREATE VIEW lz_exposure_Qry AS SELECT w.dorvomex_id, w.lz_id,
  SUM(CASE WHEN w.hzd_type = 'cyc' THEN w.Wt_Pop END) * 1.0 / v.p1 AS cyc_Exposure,
  SUM(CASE WHEN w.hzd_type = 'tsu' THEN w.Wt_Pop END) * 1.0 / v.p1 AS tsu_Exposure,
  SUM(CASE WHEN w.hzd_type = 'fld' THEN w.Wt_Pop END) * 1.0 / v.p1 AS fld_Exposure,
  SUM(CASE WHEN w.hzd_type = 'cun' THEN w.Wt_Pop END) * 1.0 / v.p1 AS cun_Exposure,
  SUM(CASE WHEN w.hzd_type = 'ava' THEN w.Wt_Pop END) * 1.0 / v.p1 AS ava_Exposure,
  SUM(CASE WHEN w.hzd_type = 'dbf' THEN w.Wt_Pop END) * 1.0 / v.p1 AS dbf_Exposure,
  SUM(CASE WHEN w.hzd_type = 'flf' THEN w.Wt_Pop END) * 1.0 / v.p1 AS flf_Exposure,
  SUM(CASE WHEN w.hzd_type = 'rem' THEN w.Wt_Pop END) * 1.0 / v.p1 AS rem_Exposure,
  SUM(CASE WHEN w.hzd_type = 'rkf' THEN w.Wt_Pop END) * 1.0 / v.p1 AS rkf_Exposure,
  SUM(CASE WHEN w.hzd_type = 'eqk' THEN w.Wt_Pop END) * 1.0 / v.p1 AS eqk_Exposure,
  SUM(CASE WHEN w.hzd_type = 'bnk' THEN w.Wt_Pop END) * 1.0 / v.p1 AS bnk_Exposure,
  SUM(CASE WHEN w.hzd_type = 'ufl' THEN w.Wt_Pop END) * 1.0 / v.p1 AS ufl_Exposure,
  SUM(CASE WHEN w.hzd_type = 'lds' THEN w.Wt_Pop END) * 1.0 / v.p1 AS lds_Exposure,
  SUM(CASE WHEN w.hzd_type = 'drg' THEN w.Wt_Pop END) * 1.0 / v.p1 AS drg_Exposure,
  SUM(CASE WHEN w.hzd_type = 'fir' THEN w.Wt_Pop END) * 1.0 / v.p1 AS fir_Exposure,
  SUM(w.Wt_Pop * h.Weightage) * 1.0 / v.p1 AS mhz_Exposure
FROM (LZ_Exp_Weighted AS w INNER JOIN vuln_param_lz AS v ON w.lz_id = v.lz_id) INNER JOIN Hazard_Weightages AS h ON w.hzd_type = h.hzd_type
GROUP BY w.dorvomex_id, w.lz_id, v.p1;

-- Settlements with their administrative names and the survey date.
CREATE VIEW settlement_qry AS SELECT s.*, a2.adm2_n_en, a1.adm1_n_en, a0.adm0_n_en, v.udate
FROM (((settlement AS s LEFT JOIN Adm2 AS a2 ON s.dorvomex_dist_id = a2.dorvomex_id) LEFT JOIN Adm1 AS a1 ON a2.adm1_id = a1.adm1_id) LEFT JOIN Adm0 AS a0 ON a1.ctr = a0.ctr) LEFT JOIN vuln_param_stlmnt AS v ON s.dorvomex_id = v.dorvomex_id;

-- % of the activity zone area exposed to each hazard (MsWords table 1, frmDataValidation).
CREATE VIEW az_area_Exp AS SELECT a.dorvomex_id,
  ROUND(SUM(CASE WHEN e.hzd_type = 'cyc' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS cyc_Exposure,
  ROUND(SUM(CASE WHEN e.hzd_type = 'tsu' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS tsu_Exposure,
  ROUND(SUM(CASE WHEN e.hzd_type = 'fld' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS fld_Exposure,
  ROUND(SUM(CASE WHEN e.hzd_type = 'cun' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS cun_Exposure,
  ROUND(SUM(CASE WHEN e.hzd_type = 'ava' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS ava_Exposure,
  ROUND(SUM(CASE WHEN e.hzd_type = 'dbf' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS dbf_Exposure,
  ROUND(SUM(CASE WHEN e.hzd_type = 'flf' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS flf_Exposure,
  ROUND(SUM(CASE WHEN e.hzd_type = 'rem' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS rem_Exposure,
  ROUND(SUM(CASE WHEN e.hzd_type = 'rkf' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS rkf_Exposure,
  ROUND(SUM(CASE WHEN e.hzd_type = 'eqk' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS eqk_Exposure,
  ROUND(SUM(CASE WHEN e.hzd_type = 'bnk' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS bnk_Exposure,
  ROUND(SUM(CASE WHEN e.hzd_type = 'ufl' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS ufl_Exposure,
  ROUND(SUM(CASE WHEN e.hzd_type = 'lds' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS lds_Exposure,
  ROUND(SUM(CASE WHEN e.hzd_type = 'drg' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS drg_Exposure,
  ROUND(SUM(CASE WHEN e.hzd_type = 'fir' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS fir_Exposure
FROM activity_zone AS a LEFT JOIN AZ_PhyExp AS e ON a.dorvomex_id = e.dorvomex_id
GROUP BY a.dorvomex_id, a.SHAPE_Area;
-- Population of the settlement exposed to each hazard (MsWords table 1).
CREATE VIEW lz_pop_exp AS SELECT a.dorvomex_id,
  SUM(CASE WHEN e.hzd_type = 'cyc' THEN e.PopExposed END) AS cyc_Exposure,
  SUM(CASE WHEN e.hzd_type = 'tsu' THEN e.PopExposed END) AS tsu_Exposure,
  SUM(CASE WHEN e.hzd_type = 'fld' THEN e.PopExposed END) AS fld_Exposure,
  SUM(CASE WHEN e.hzd_type = 'cun' THEN e.PopExposed END) AS cun_Exposure,
  SUM(CASE WHEN e.hzd_type = 'ava' THEN e.PopExposed END) AS ava_Exposure,
  SUM(CASE WHEN e.hzd_type = 'dbf' THEN e.PopExposed END) AS dbf_Exposure,
  SUM(CASE WHEN e.hzd_type = 'flf' THEN e.PopExposed END) AS flf_Exposure,
  SUM(CASE WHEN e.hzd_type = 'rem' THEN e.PopExposed END) AS rem_Exposure,
  SUM(CASE WHEN e.hzd_type = 'rkf' THEN e.PopExposed END) AS rkf_Exposure,
  SUM(CASE WHEN e.hzd_type = 'eqk' THEN e.PopExposed END) AS eqk_Exposure,
  SUM(CASE WHEN e.hzd_type = 'bnk' THEN e.PopExposed END) AS bnk_Exposure,
  SUM(CASE WHEN e.hzd_type = 'ufl' THEN e.PopExposed END) AS ufl_Exposure,
  SUM(CASE WHEN e.hzd_type = 'lds' THEN e.PopExposed END) AS lds_Exposure,
  SUM(CASE WHEN e.hzd_type = 'drg' THEN e.PopExposed END) AS drg_Exposure,
  SUM(CASE WHEN e.hzd_type = 'fir' THEN e.PopExposed END) AS fir_Exposure
FROM activity_zone AS a LEFT JOIN LZ_Exposure AS e ON a.dorvomex_id = e.dorvomex_id
GROUP BY a.dorvomex_id;

-- Hazard zones with the activity zones they touch (dgvHZ, filtered by DORVOMEX_ID).
CREATE VIEW Hazard_Zones_Qry AS SELECT h.*, w.HazardName AS Hazard_Name, e.dorvomex_id, s.stlmnt_n_en, e.SHAPE_Area AS AZ_Exposed_Area
FROM ((hazard_zone AS h LEFT JOIN Hazard_Weightages AS w ON h.hzd_type = w.hzd_type) LEFT JOIN AZ_PhyExp AS e ON h.hzdz_id = e.hzdz_id) LEFT JOIN settlement AS s ON e.dorvomex_id = s.dorvomex_id;

-- Infrastructure in hazard zones with its settlement (dgvInf; Infrastructure_ID is the key the
-- comparison uses). FID_activity_zone -1 means outside any activity zone.
CREATE VIEW Infra_exposure_qry AS SELECT i.Inf_ID AS Infrastructure_ID, i.name, u.Display AS use, i.sub_use, i.use_by, i.type, i.occupancy, r.Display AS rank, sh.Display AS is_safe_haven, h.hzdz_id, h.site_name, h.hzd_type, h.return_period, h.intensity, a.dorvomex_id, s.stlmnt_n_en, i.ctr, i.LatY, i.LongX
FROM (((((Infra_exposure AS i INNER JOIN hazard_zone AS h ON i.FID_hazard_zone = h.OBJECTID) LEFT JOIN activity_zone AS a ON i.FID_activity_zone = a.OBJECTID) LEFT JOIN settlement AS s ON a.dorvomex_id = s.dorvomex_id) LEFT JOIN InfraUse_Master AS u ON i.use = u.NCode) LEFT JOIN InfraRank_Master AS r ON i.rank = r.NCode) LEFT JOIN SafeHaven_Master AS sh ON i.is_safe_haven = sh.NCode;

-- One row per settlement and hazard (exported by frmCustomized).
CREATE VIEW Settlement_Exposure AS SELECT s.dorvomex_id AS "DORVOMEX ID", s.stlmnt_n_en AS "Settlement Name", w.HazardName AS Hazard, ae.HZ_Count AS "No of Hazard Zones", ROUND(ae.Area * 100 / a.SHAPE_Area, 2) AS "% of AZ Area Exposed", pe.Pop AS "Population Exposed"
FROM ((((settlement AS s INNER JOIN (SELECT dorvomex_id, hzd_type FROM AZ_PhyExp UNION SELECT dorvomex_id, hzd_type FROM LZ_Exposure) AS x ON s.dorvomex_id = x.dorvomex_id)
 LEFT JOIN Hazard_Weightages AS w ON x.hzd_type = w.hzd_type)
 LEFT JOIN activity_zone AS a ON s.dorvomex_id = a.dorvomex_id)
 LEFT JOIN (SELECT dorvomex_id, hzd_type, COUNT(DISTINCT hzdz_id) AS HZ_Count, SUM(SHAPE_Area) AS Area FROM AZ_PhyExp GROUP BY dorvomex_id, hzd_type) AS ae ON x.dorvomex_id = ae.dorvomex_id AND x.hzd_type = ae.hzd_type)
 LEFT JOIN (SELECT dorvomex_id, hzd_type, SUM(PopExposed) AS Pop FROM LZ_Exposure GROUP BY dorvomex_id, hzd_type) AS pe ON x.dorvomex_id = pe.dorvomex_id AND x.hzd_type = pe.hzd_type
ORDER BY s.dorvomex_id, w.HazardName;

-- The 3 x 3 vulnerability/exposure matrix of frmIndices: rows by ID (vulnerability low, medium,
-- high), cells 2 to 4 are ExpLow, ExpMedium, ExpHigh; UpdateDashboard fills the counts.
CREATE VIEW Dashboard AS SELECT 1 AS ID, 'Vulnerability Low' AS Particular, 0 AS ExpLow, 0 AS ExpMedium, 0 AS ExpHigh
UNION ALL SELECT 2, 'Vulnerability Medium', 0, 0, 0
UNION ALL SELECT 3, 'Vulnerability High', 0, 0, 0;

-- ===== Analysis queries (frmDBSelection joins them to settlement as Analysis) =====
-- Living zone totals per settlement.
CREATE VIEW AnalysisLZ_Sum AS SELECT l.dorvomex_id, COUNT(*) AS LZ_Count, SUM(v.p1) AS Sum_p1, SUM(v.p2a) AS Sum_p2a, SUM(v.p2b) AS Sum_p2b, SUM(v.p2c) AS Sum_p2c, SUM(v.p2d) AS Sum_p2d, SUM(v.p2e) AS Sum_p2e, SUM(v.p2f) AS Sum_p2f, SUM(v.p2g) AS Sum_p2g, SUM(v.h1a) AS Sum_h1a, SUM(v.h1b) AS Sum_h1b, SUM(v.h1c) AS Sum_h1c, SUM(v.h1d) AS Sum_h1d, SUM(v.h1e) AS Sum_h1e
FROM living_zone AS l INNER JOIN vuln_param_lz AS v ON l.lz_id = v.lz_id
GROUP BY l.dorvomex_id;
-- Crosstabs per settlement; the column names are those frmCustomized builds from
-- Hazard_Weightages.HazardName (" - high Intensity (# of Hazard Zones)" and so on).
CREATE VIEW AnalysisNoHZByInt AS SELECT e.dorvomex_id,
  NULLIF(COUNT(DISTINCT CASE WHEN e.hzd_type = 'cyc' AND lower(e.intensity) = 'high' THEN e.hzdz_id END), 0) AS "Cyclone - high Intensity (# of Hazard Zones)",
  NULLIF(COUNT(DISTINCT CASE WHEN e.hzd_type = 'cyc' AND lower(e.intensity) = 'low' THEN e.hzdz_id END), 0) AS "Cyclone - low Intensity (# of Hazard Zones)",
  NULLIF(COUNT(DISTINCT CASE WHEN e.hzd_type = 'cyc' AND lower(e.intensity) = 'medium' THEN e.hzdz_id END), 0) AS "Cyclone - medium Intensity (# of Hazard Zones)",
  NULLIF(COUNT(DISTINCT CASE WHEN e.hzd_type = 'tsu' AND lower(e.intensity) = 'high' THEN e.hzdz_id END), 0) AS "Tsunami - high Intensity (# of Hazard Zones)",
  NULLIF(COUNT(DISTINCT CASE WHEN e.hzd_type = 'tsu' AND lower(e.intensity) = 'low' THEN e.hzdz_id END), 0) AS "Tsunami - low Intensity (# of Hazard Zones)",
  NULLIF(COUNT(DISTINCT CASE WHEN e.hzd_type = 'tsu' AND lower(e.intensity) = 'medium' THEN e.hzdz_id END), 0) AS "Tsunami - medium Intensity (# of Hazard Zones)",
  NULLIF(COUNT(DISTINCT CASE WHEN e.hzd_type = 'fld' AND lower(e.intensity) = 'high' THEN e.hzdz_id END), 0) AS "Flood - high Intensity (# of Hazard Zones)",
  NULLIF(COUNT(DISTINCT CASE WHEN e.hzd_type = 'fld' AND lower(e.intensity) = 'low' THEN e.hzdz_id END), 0) AS "Flood - low Intensity (# of Hazard Zones)",
  NULLIF(COUNT(DISTINCT CASE WHEN e.hzd_type = 'fld' AND lower(e.intensity) = 'medium' THEN e.hzdz_id END), 0) AS "Flood - medium Intensity (# of Hazard Zones)",
  NULLIF(COUNT(DISTINCT CASE WHEN e.hzd_type = 'cun' AND lower(e.intensity) = 'high' THEN e.hzdz_id END), 0) AS "Civil Unrest - high Intensity (# of Hazard Zones)",
  NULLIF(COUNT(DISTINCT CASE WHEN e.hzd_type = 'cun' AND lower(e.intensity) = 'low' THEN e.hzdz_id END), 0) AS "Civil Unrest - low Intensity (# of Hazard Zones)",
  NULLIF(COUNT(DISTINCT CASE WHEN e.hzd_type = 'cun' AND lower(e.intensity) = 'medium' THEN e.hzdz_id END), 0) AS "Civil Unrest - medium Intensity (# of Hazard Zones)",
  NULLIF(COUNT(DISTINCT CASE WHEN e.hzd_type = 'ava' AND lower(e.intensity) = 'high' THEN e.hzdz_id END), 0) AS "Avalanches - high Intensity (# of Hazard Zones)",
  NULLIF(COUNT(DISTINCT CASE WHEN e.hzd_type = 'ava' AND lower(e.intensity) = 'low' THEN e.hzdz_id END), 0) AS "Avalanches - low Intensity (# of Hazard Zones)",
  NULLIF(COUNT(DISTINCT CASE WHEN e.hzd_type = 'ava' AND lower(e.intensity) = 'medium' THEN e.hzdz_id END), 0) AS "Avalanches - medium Intensity (# of Hazard Zones)",
  NULLIF(COUNT(DISTINCT CASE WHEN e.hzd_type = 'dbf' AND lower(e.intensity) = 'high' THEN e.hzdz_id END), 0) AS "Debris Flow - high Intensity (# of Hazard Zones)",
  NULLIF(COUNT(DISTINCT CASE WHEN e.hzd_type = 'dbf' AND lower(e.intensity) = 'low' THEN e.hzdz_id END), 0) AS "Debris Flow - low Intensity (# of Hazard Zones)",
  NULLIF(COUNT(DISTINCT CASE WHEN e.hzd_type = 'dbf' AND lower(e.intensity) = 'medium' THEN e.hzdz_id END), 0) AS "Debris Flow - medium Intensity (# of Hazard Zones)",
  NULLIF(COUNT(DISTINCT CASE WHEN e.hzd_type = 'flf' AND lower(e.intensity) = 'high' THEN e.hzdz_id END), 0) AS "Flash Flood - high Intensity (# of Hazard Zones)",
  NULLIF(COUNT(DISTINCT CASE WHEN e.hzd_type = 'flf' AND lower(e.intensity) = 'low' THEN e.hzdz_id END), 0) AS "Flash Flood - low Intensity (# of Hazard Zones)",
  NULLIF(COUNT(DISTINCT CASE WHEN e.hzd_type = 'flf' AND lower(e.intensity) = 'medium' THEN e.hzdz_id END), 0) AS "Flash Flood - medium Intensity (# of Hazard Zones)",
  NULLIF(COUNT(DISTINCT CASE WHEN e.hzd_type = 'rem' AND lower(e.intensity) = 'high' THEN e.hzdz_id END), 0) AS "Remote Geohazard - high Intensity (# of Hazard Zones)",
  NULLIF(COUNT(DISTINCT CASE WHEN e.hzd_type = 'rem' AND lower(e.intensity) = 'low' THEN e.hzdz_id END), 0) AS "Remote Geohazard - low Intensity (# of Hazard Zones)",
  NULLIF(COUNT(DISTINCT CASE WHEN e.hzd_type = 'rem' AND lower(e.intensity) = 'medium' THEN e.hzdz_id END), 0) AS "Remote Geohazard - medium Intensity (# of Hazard Zones)",
  NULLIF(COUNT(DISTINCT CASE WHEN e.hzd_type = 'rkf' AND lower(e.intensity) = 'high' THEN e.hzdz_id END), 0) AS "Rockfall - high Intensity (# of Hazard Zones)",
  NULLIF(COUNT(DISTINCT CASE WHEN e.hzd_type = 'rkf' AND lower(e.intensity) = 'low' THEN e.hzdz_id END), 0) AS "Rockfall - low Intensity (# of Hazard Zones)",
  NULLIF(COUNT(DISTINCT CASE WHEN e.hzd_type = 'rkf' AND lower(e.intensity) = 'medium' THEN e.hzdz_id END), 0) AS "Rockfall - medium Intensity (# of Hazard Zones)",
  NULLIF(COUNT(DISTINCT CASE WHEN e.hzd_type = 'eqk' AND lower(e.intensity) = 'high' THEN e.hzdz_id END), 0) AS "Earthquake - high Intensity (# of Hazard Zones)",
  NULLIF(COUNT(DISTINCT CASE WHEN e.hzd_type = 'eqk' AND lower(e.intensity) = 'low' THEN e.hzdz_id END), 0) AS "Earthquake - low Intensity (# of Hazard Zones)",
  NULLIF(COUNT(DISTINCT CASE WHEN e.hzd_type = 'eqk' AND lower(e.intensity) = 'medium' THEN e.hzdz_id END), 0) AS "Earthquake - medium Intensity (# of Hazard Zones)",
  NULLIF(COUNT(DISTINCT CASE WHEN e.hzd_type = 'bnk' AND lower(e.intensity) = 'high' THEN e.hzdz_id END), 0) AS "Bank Erosion - high Intensity (# of Hazard Zones)",
  NULLIF(COUNT(DISTINCT CASE WHEN e.hzd_type = 'bnk' AND lower(e.intensity) = 'low' THEN e.hzdz_id END), 0) AS "Bank Erosion - low Intensity (# of Hazard Zones)",
  NULLIF(COUNT(DISTINCT CASE WHEN e.hzd_type = 'bnk' AND lower(e.intensity) = 'medium' THEN e.hzdz_id END), 0) AS "Bank Erosion - medium Intensity (# of Hazard Zones)",
  NULLIF(COUNT(DISTINCT CASE WHEN e.hzd_type = 'ufl' AND lower(e.intensity) = 'high' THEN e.hzdz_id END), 0) AS "Underground Flooding - high Intensity (# of Hazard Zones)",
  NULLIF(COUNT(DISTINCT CASE WHEN e.hzd_type = 'ufl' AND lower(e.intensity) = 'low' THEN e.hzdz_id END), 0) AS "Underground Flooding - low Intensity (# of Hazard Zones)",
  NULLIF(COUNT(DISTINCT CASE WHEN e.hzd_type = 'ufl' AND lower(e.intensity) = 'medium' THEN e.hzdz_id END), 0) AS "Underground Flooding - medium Intensity (# of Hazard Zones)",
  NULLIF(COUNT(DISTINCT CASE WHEN e.hzd_type = 'lds' AND lower(e.intensity) = 'high' THEN e.hzdz_id END), 0) AS "Landslide - high Intensity (# of Hazard Zones)",
  NULLIF(COUNT(DISTINCT CASE WHEN e.hzd_type = 'lds' AND lower(e.intensity) = 'low' THEN e.hzdz_id END), 0) AS "Landslide - low Intensity (# of Hazard Zones)",
  NULLIF(COUNT(DISTINCT CASE WHEN e.hzd_type = 'lds' AND lower(e.intensity) = 'medium' THEN e.hzdz_id END), 0) AS "Landslide - medium Intensity (# of Hazard Zones)",
  NULLIF(COUNT(DISTINCT CASE WHEN e.hzd_type = 'drg' AND lower(e.intensity) = 'high' THEN e.hzdz_id END), 0) AS "Drought - high Intensity (# of Hazard Zones)",
  NULLIF(COUNT(DISTINCT CASE WHEN e.hzd_type = 'drg' AND lower(e.intensity) = 'low' THEN e.hzdz_id END), 0) AS "Drought - low Intensity (# of Hazard Zones)",
  NULLIF(COUNT(DISTINCT CASE WHEN e.hzd_type = 'drg' AND lower(e.intensity) = 'medium' THEN e.hzdz_id END), 0) AS "Drought - medium Intensity (# of Hazard Zones)",
  NULLIF(COUNT(DISTINCT CASE WHEN e.hzd_type = 'fir' AND lower(e.intensity) = 'high' THEN e.hzdz_id END), 0) AS "Fire - high Intensity (# of Hazard Zones)",
  NULLIF(COUNT(DISTINCT CASE WHEN e.hzd_type = 'fir' AND lower(e.intensity) = 'low' THEN e.hzdz_id END), 0) AS "Fire - low Intensity (# of Hazard Zones)",
  NULLIF(COUNT(DISTINCT CASE WHEN e.hzd_type = 'fir' AND lower(e.intensity) = 'medium' THEN e.hzdz_id END), 0) AS "Fire - medium Intensity (# of Hazard Zones)"
FROM AZ_PhyExp AS e
GROUP BY e.dorvomex_id;
CREATE VIEW AnalysisAZExpByInt AS SELECT e.dorvomex_id,
  ROUND(SUM(CASE WHEN e.hzd_type = 'cyc' AND lower(e.intensity) = 'high' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Cyclone - high Intensity (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'cyc' AND lower(e.intensity) = 'low' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Cyclone - low Intensity (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'cyc' AND lower(e.intensity) = 'medium' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Cyclone - medium Intensity (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'tsu' AND lower(e.intensity) = 'high' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Tsunami - high Intensity (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'tsu' AND lower(e.intensity) = 'low' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Tsunami - low Intensity (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'tsu' AND lower(e.intensity) = 'medium' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Tsunami - medium Intensity (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'fld' AND lower(e.intensity) = 'high' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Flood - high Intensity (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'fld' AND lower(e.intensity) = 'low' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Flood - low Intensity (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'fld' AND lower(e.intensity) = 'medium' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Flood - medium Intensity (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'cun' AND lower(e.intensity) = 'high' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Civil Unrest - high Intensity (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'cun' AND lower(e.intensity) = 'low' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Civil Unrest - low Intensity (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'cun' AND lower(e.intensity) = 'medium' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Civil Unrest - medium Intensity (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'ava' AND lower(e.intensity) = 'high' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Avalanches - high Intensity (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'ava' AND lower(e.intensity) = 'low' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Avalanches - low Intensity (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'ava' AND lower(e.intensity) = 'medium' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Avalanches - medium Intensity (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'dbf' AND lower(e.intensity) = 'high' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Debris Flow - high Intensity (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'dbf' AND lower(e.intensity) = 'low' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Debris Flow - low Intensity (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'dbf' AND lower(e.intensity) = 'medium' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Debris Flow - medium Intensity (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'flf' AND lower(e.intensity) = 'high' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Flash Flood - high Intensity (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'flf' AND lower(e.intensity) = 'low' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Flash Flood - low Intensity (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'flf' AND lower(e.intensity) = 'medium' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Flash Flood - medium Intensity (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'rem' AND lower(e.intensity) = 'high' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Remote Geohazard - high Intensity (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'rem' AND lower(e.intensity) = 'low' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Remote Geohazard - low Intensity (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'rem' AND lower(e.intensity) = 'medium' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Remote Geohazard - medium Intensity (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'rkf' AND lower(e.intensity) = 'high' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Rockfall - high Intensity (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'rkf' AND lower(e.intensity) = 'low' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Rockfall - low Intensity (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'rkf' AND lower(e.intensity) = 'medium' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Rockfall - medium Intensity (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'eqk' AND lower(e.intensity) = 'high' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Earthquake - high Intensity (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'eqk' AND lower(e.intensity) = 'low' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Earthquake - low Intensity (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'eqk' AND lower(e.intensity) = 'medium' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Earthquake - medium Intensity (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'bnk' AND lower(e.intensity) = 'high' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Bank Erosion - high Intensity (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'bnk' AND lower(e.intensity) = 'low' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Bank Erosion - low Intensity (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'bnk' AND lower(e.intensity) = 'medium' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Bank Erosion - medium Intensity (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'ufl' AND lower(e.intensity) = 'high' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Underground Flooding - high Intensity (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'ufl' AND lower(e.intensity) = 'low' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Underground Flooding - low Intensity (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'ufl' AND lower(e.intensity) = 'medium' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Underground Flooding - medium Intensity (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'lds' AND lower(e.intensity) = 'high' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Landslide - high Intensity (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'lds' AND lower(e.intensity) = 'low' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Landslide - low Intensity (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'lds' AND lower(e.intensity) = 'medium' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Landslide - medium Intensity (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'drg' AND lower(e.intensity) = 'high' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Drought - high Intensity (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'drg' AND lower(e.intensity) = 'low' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Drought - low Intensity (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'drg' AND lower(e.intensity) = 'medium' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Drought - medium Intensity (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'fir' AND lower(e.intensity) = 'high' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Fire - high Intensity (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'fir' AND lower(e.intensity) = 'low' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Fire - low Intensity (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'fir' AND lower(e.intensity) = 'medium' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Fire - medium Intensity (% of AZ Area Exposed)"
FROM AZ_PhyExp AS e INNER JOIN activity_zone AS a ON e.dorvomex_id = a.dorvomex_id
GROUP BY e.dorvomex_id, a.SHAPE_Area;
CREATE VIEW AnalysisAZExpByRP AS SELECT e.dorvomex_id,
  ROUND(SUM(CASE WHEN e.hzd_type = 'cyc' AND lower(e.return_period) = 'frequent' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Cyclone - frequent Return Period  (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'cyc' AND lower(e.return_period) = 'generational' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Cyclone - generational Return Period  (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'cyc' AND lower(e.return_period) = 'rare' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Cyclone - rare Return Period  (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'tsu' AND lower(e.return_period) = 'frequent' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Tsunami - frequent Return Period  (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'tsu' AND lower(e.return_period) = 'generational' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Tsunami - generational Return Period  (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'tsu' AND lower(e.return_period) = 'rare' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Tsunami - rare Return Period  (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'fld' AND lower(e.return_period) = 'frequent' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Flood - frequent Return Period  (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'fld' AND lower(e.return_period) = 'generational' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Flood - generational Return Period  (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'fld' AND lower(e.return_period) = 'rare' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Flood - rare Return Period  (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'cun' AND lower(e.return_period) = 'frequent' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Civil Unrest - frequent Return Period  (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'cun' AND lower(e.return_period) = 'generational' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Civil Unrest - generational Return Period  (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'cun' AND lower(e.return_period) = 'rare' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Civil Unrest - rare Return Period  (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'ava' AND lower(e.return_period) = 'frequent' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Avalanches - frequent Return Period  (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'ava' AND lower(e.return_period) = 'generational' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Avalanches - generational Return Period  (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'ava' AND lower(e.return_period) = 'rare' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Avalanches - rare Return Period  (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'dbf' AND lower(e.return_period) = 'frequent' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Debris Flow - frequent Return Period  (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'dbf' AND lower(e.return_period) = 'generational' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Debris Flow - generational Return Period  (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'dbf' AND lower(e.return_period) = 'rare' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Debris Flow - rare Return Period  (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'flf' AND lower(e.return_period) = 'frequent' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Flash Flood - frequent Return Period  (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'flf' AND lower(e.return_period) = 'generational' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Flash Flood - generational Return Period  (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'flf' AND lower(e.return_period) = 'rare' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Flash Flood - rare Return Period  (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'rem' AND lower(e.return_period) = 'frequent' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Remote Geohazard - frequent Return Period  (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'rem' AND lower(e.return_period) = 'generational' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Remote Geohazard - generational Return Period  (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'rem' AND lower(e.return_period) = 'rare' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Remote Geohazard - rare Return Period  (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'rkf' AND lower(e.return_period) = 'frequent' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Rockfall - frequent Return Period  (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'rkf' AND lower(e.return_period) = 'generational' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Rockfall - generational Return Period  (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'rkf' AND lower(e.return_period) = 'rare' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Rockfall - rare Return Period  (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'eqk' AND lower(e.return_period) = 'frequent' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Earthquake - frequent Return Period  (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'eqk' AND lower(e.return_period) = 'generational' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Earthquake - generational Return Period  (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'eqk' AND lower(e.return_period) = 'rare' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Earthquake - rare Return Period  (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'bnk' AND lower(e.return_period) = 'frequent' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Bank Erosion - frequent Return Period  (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'bnk' AND lower(e.return_period) = 'generational' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Bank Erosion - generational Return Period  (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'bnk' AND lower(e.return_period) = 'rare' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Bank Erosion - rare Return Period  (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'ufl' AND lower(e.return_period) = 'frequent' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Underground Flooding - frequent Return Period  (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'ufl' AND lower(e.return_period) = 'generational' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Underground Flooding - generational Return Period  (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'ufl' AND lower(e.return_period) = 'rare' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Underground Flooding - rare Return Period  (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'lds' AND lower(e.return_period) = 'frequent' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Landslide - frequent Return Period  (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'lds' AND lower(e.return_period) = 'generational' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Landslide - generational Return Period  (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'lds' AND lower(e.return_period) = 'rare' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Landslide - rare Return Period  (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'drg' AND lower(e.return_period) = 'frequent' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Drought - frequent Return Period  (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'drg' AND lower(e.return_period) = 'generational' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Drought - generational Return Period  (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'drg' AND lower(e.return_period) = 'rare' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Drought - rare Return Period  (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'fir' AND lower(e.return_period) = 'frequent' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Fire - frequent Return Period  (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'fir' AND lower(e.return_period) = 'generational' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Fire - generational Return Period  (% of AZ Area Exposed)",
  ROUND(SUM(CASE WHEN e.hzd_type = 'fir' AND lower(e.return_period) = 'rare' THEN e.SHAPE_Area END) * 100 / a.SHAPE_Area, 2) AS "Fire - rare Return Period  (% of AZ Area Exposed)"
FROM AZ_PhyExp AS e INNER JOIN activity_zone AS a ON e.dorvomex_id = a.dorvomex_id
GROUP BY e.dorvomex_id, a.SHAPE_Area;
CREATE VIEW AnalysisPopExpByInt AS SELECT e.dorvomex_id,
  SUM(CASE WHEN e.hzd_type = 'cyc' AND lower(e.intensity) = 'high' THEN e.PopExposed END) AS "Cyclone - high Intensity (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'cyc' AND lower(e.intensity) = 'low' THEN e.PopExposed END) AS "Cyclone - low Intensity (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'cyc' AND lower(e.intensity) = 'medium' THEN e.PopExposed END) AS "Cyclone - medium Intensity (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'tsu' AND lower(e.intensity) = 'high' THEN e.PopExposed END) AS "Tsunami - high Intensity (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'tsu' AND lower(e.intensity) = 'low' THEN e.PopExposed END) AS "Tsunami - low Intensity (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'tsu' AND lower(e.intensity) = 'medium' THEN e.PopExposed END) AS "Tsunami - medium Intensity (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'fld' AND lower(e.intensity) = 'high' THEN e.PopExposed END) AS "Flood - high Intensity (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'fld' AND lower(e.intensity) = 'low' THEN e.PopExposed END) AS "Flood - low Intensity (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'fld' AND lower(e.intensity) = 'medium' THEN e.PopExposed END) AS "Flood - medium Intensity (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'cun' AND lower(e.intensity) = 'high' THEN e.PopExposed END) AS "Civil Unrest - high Intensity (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'cun' AND lower(e.intensity) = 'low' THEN e.PopExposed END) AS "Civil Unrest - low Intensity (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'cun' AND lower(e.intensity) = 'medium' THEN e.PopExposed END) AS "Civil Unrest - medium Intensity (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'ava' AND lower(e.intensity) = 'high' THEN e.PopExposed END) AS "Avalanches - high Intensity (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'ava' AND lower(e.intensity) = 'low' THEN e.PopExposed END) AS "Avalanches - low Intensity (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'ava' AND lower(e.intensity) = 'medium' THEN e.PopExposed END) AS "Avalanches - medium Intensity (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'dbf' AND lower(e.intensity) = 'high' THEN e.PopExposed END) AS "Debris Flow - high Intensity (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'dbf' AND lower(e.intensity) = 'low' THEN e.PopExposed END) AS "Debris Flow - low Intensity (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'dbf' AND lower(e.intensity) = 'medium' THEN e.PopExposed END) AS "Debris Flow - medium Intensity (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'flf' AND lower(e.intensity) = 'high' THEN e.PopExposed END) AS "Flash Flood - high Intensity (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'flf' AND lower(e.intensity) = 'low' THEN e.PopExposed END) AS "Flash Flood - low Intensity (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'flf' AND lower(e.intensity) = 'medium' THEN e.PopExposed END) AS "Flash Flood - medium Intensity (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'rem' AND lower(e.intensity) = 'high' THEN e.PopExposed END) AS "Remote Geohazard - high Intensity (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'rem' AND lower(e.intensity) = 'low' THEN e.PopExposed END) AS "Remote Geohazard - low Intensity (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'rem' AND lower(e.intensity) = 'medium' THEN e.PopExposed END) AS "Remote Geohazard - medium Intensity (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'rkf' AND lower(e.intensity) = 'high' THEN e.PopExposed END) AS "Rockfall - high Intensity (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'rkf' AND lower(e.intensity) = 'low' THEN e.PopExposed END) AS "Rockfall - low Intensity (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'rkf' AND lower(e.intensity) = 'medium' THEN e.PopExposed END) AS "Rockfall - medium Intensity (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'eqk' AND lower(e.intensity) = 'high' THEN e.PopExposed END) AS "Earthquake - high Intensity (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'eqk' AND lower(e.intensity) = 'low' THEN e.PopExposed END) AS "Earthquake - low Intensity (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'eqk' AND lower(e.intensity) = 'medium' THEN e.PopExposed END) AS "Earthquake - medium Intensity (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'bnk' AND lower(e.intensity) = 'high' THEN e.PopExposed END) AS "Bank Erosion - high Intensity (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'bnk' AND lower(e.intensity) = 'low' THEN e.PopExposed END) AS "Bank Erosion - low Intensity (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'bnk' AND lower(e.intensity) = 'medium' THEN e.PopExposed END) AS "Bank Erosion - medium Intensity (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'ufl' AND lower(e.intensity) = 'high' THEN e.PopExposed END) AS "Underground Flooding - high Intensity (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'ufl' AND lower(e.intensity) = 'low' THEN e.PopExposed END) AS "Underground Flooding - low Intensity (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'ufl' AND lower(e.intensity) = 'medium' THEN e.PopExposed END) AS "Underground Flooding - medium Intensity (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'lds' AND lower(e.intensity) = 'high' THEN e.PopExposed END) AS "Landslide - high Intensity (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'lds' AND lower(e.intensity) = 'low' THEN e.PopExposed END) AS "Landslide - low Intensity (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'lds' AND lower(e.intensity) = 'medium' THEN e.PopExposed END) AS "Landslide - medium Intensity (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'drg' AND lower(e.intensity) = 'high' THEN e.PopExposed END) AS "Drought - high Intensity (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'drg' AND lower(e.intensity) = 'low' THEN e.PopExposed END) AS "Drought - low Intensity (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'drg' AND lower(e.intensity) = 'medium' THEN e.PopExposed END) AS "Drought - medium Intensity (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'fir' AND lower(e.intensity) = 'high' THEN e.PopExposed END) AS "Fire - high Intensity (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'fir' AND lower(e.intensity) = 'low' THEN e.PopExposed END) AS "Fire - low Intensity (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'fir' AND lower(e.intensity) = 'medium' THEN e.PopExposed END) AS "Fire - medium Intensity (Population Exposed)"
FROM LZ_Exposure AS e
GROUP BY e.dorvomex_id;
CREATE VIEW AnalysisPopExpByRP AS SELECT e.dorvomex_id,
  SUM(CASE WHEN e.hzd_type = 'cyc' AND lower(e.return_period) = 'frequent' THEN e.PopExposed END) AS "Cyclone - frequent Return Period (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'cyc' AND lower(e.return_period) = 'generational' THEN e.PopExposed END) AS "Cyclone - generational Return Period (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'cyc' AND lower(e.return_period) = 'rare' THEN e.PopExposed END) AS "Cyclone - rare Return Period (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'tsu' AND lower(e.return_period) = 'frequent' THEN e.PopExposed END) AS "Tsunami - frequent Return Period (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'tsu' AND lower(e.return_period) = 'generational' THEN e.PopExposed END) AS "Tsunami - generational Return Period (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'tsu' AND lower(e.return_period) = 'rare' THEN e.PopExposed END) AS "Tsunami - rare Return Period (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'fld' AND lower(e.return_period) = 'frequent' THEN e.PopExposed END) AS "Flood - frequent Return Period (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'fld' AND lower(e.return_period) = 'generational' THEN e.PopExposed END) AS "Flood - generational Return Period (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'fld' AND lower(e.return_period) = 'rare' THEN e.PopExposed END) AS "Flood - rare Return Period (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'cun' AND lower(e.return_period) = 'frequent' THEN e.PopExposed END) AS "Civil Unrest - frequent Return Period (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'cun' AND lower(e.return_period) = 'generational' THEN e.PopExposed END) AS "Civil Unrest - generational Return Period (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'cun' AND lower(e.return_period) = 'rare' THEN e.PopExposed END) AS "Civil Unrest - rare Return Period (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'ava' AND lower(e.return_period) = 'frequent' THEN e.PopExposed END) AS "Avalanches - frequent Return Period (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'ava' AND lower(e.return_period) = 'generational' THEN e.PopExposed END) AS "Avalanches - generational Return Period (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'ava' AND lower(e.return_period) = 'rare' THEN e.PopExposed END) AS "Avalanches - rare Return Period (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'dbf' AND lower(e.return_period) = 'frequent' THEN e.PopExposed END) AS "Debris Flow - frequent Return Period (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'dbf' AND lower(e.return_period) = 'generational' THEN e.PopExposed END) AS "Debris Flow - generational Return Period (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'dbf' AND lower(e.return_period) = 'rare' THEN e.PopExposed END) AS "Debris Flow - rare Return Period (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'flf' AND lower(e.return_period) = 'frequent' THEN e.PopExposed END) AS "Flash Flood - frequent Return Period (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'flf' AND lower(e.return_period) = 'generational' THEN e.PopExposed END) AS "Flash Flood - generational Return Period (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'flf' AND lower(e.return_period) = 'rare' THEN e.PopExposed END) AS "Flash Flood - rare Return Period (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'rem' AND lower(e.return_period) = 'frequent' THEN e.PopExposed END) AS "Remote Geohazard - frequent Return Period (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'rem' AND lower(e.return_period) = 'generational' THEN e.PopExposed END) AS "Remote Geohazard - generational Return Period (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'rem' AND lower(e.return_period) = 'rare' THEN e.PopExposed END) AS "Remote Geohazard - rare Return Period (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'rkf' AND lower(e.return_period) = 'frequent' THEN e.PopExposed END) AS "Rockfall - frequent Return Period (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'rkf' AND lower(e.return_period) = 'generational' THEN e.PopExposed END) AS "Rockfall - generational Return Period (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'rkf' AND lower(e.return_period) = 'rare' THEN e.PopExposed END) AS "Rockfall - rare Return Period (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'eqk' AND lower(e.return_period) = 'frequent' THEN e.PopExposed END) AS "Earthquake - frequent Return Period (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'eqk' AND lower(e.return_period) = 'generational' THEN e.PopExposed END) AS "Earthquake - generational Return Period (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'eqk' AND lower(e.return_period) = 'rare' THEN e.PopExposed END) AS "Earthquake - rare Return Period (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'bnk' AND lower(e.return_period) = 'frequent' THEN e.PopExposed END) AS "Bank Erosion - frequent Return Period (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'bnk' AND lower(e.return_period) = 'generational' THEN e.PopExposed END) AS "Bank Erosion - generational Return Period (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'bnk' AND lower(e.return_period) = 'rare' THEN e.PopExposed END) AS "Bank Erosion - rare Return Period (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'ufl' AND lower(e.return_period) = 'frequent' THEN e.PopExposed END) AS "Underground Flooding - frequent Return Period (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'ufl' AND lower(e.return_period) = 'generational' THEN e.PopExposed END) AS "Underground Flooding - generational Return Period (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'ufl' AND lower(e.return_period) = 'rare' THEN e.PopExposed END) AS "Underground Flooding - rare Return Period (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'lds' AND lower(e.return_period) = 'frequent' THEN e.PopExposed END) AS "Landslide - frequent Return Period (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'lds' AND lower(e.return_period) = 'generational' THEN e.PopExposed END) AS "Landslide - generational Return Period (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'lds' AND lower(e.return_period) = 'rare' THEN e.PopExposed END) AS "Landslide - rare Return Period (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'drg' AND lower(e.return_period) = 'frequent' THEN e.PopExposed END) AS "Drought - frequent Return Period (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'drg' AND lower(e.return_period) = 'generational' THEN e.PopExposed END) AS "Drought - generational Return Period (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'drg' AND lower(e.return_period) = 'rare' THEN e.PopExposed END) AS "Drought - rare Return Period (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'fir' AND lower(e.return_period) = 'frequent' THEN e.PopExposed END) AS "Fire - frequent Return Period (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'fir' AND lower(e.return_period) = 'generational' THEN e.PopExposed END) AS "Fire - generational Return Period (Population Exposed)",
  SUM(CASE WHEN e.hzd_type = 'fir' AND lower(e.return_period) = 'rare' THEN e.PopExposed END) AS "Fire - rare Return Period (Population Exposed)"
FROM LZ_Exposure AS e
GROUP BY e.dorvomex_id;

-- ===== Master rows =====
INSERT INTO TertiaryCare_Facilities (NCode, Display) VALUES (0, 'Within 1 hour'), (50, '1 to 3 hours'), (100, 'More than 3 hours');
INSERT INTO EmergencyStock (NCode, Display) VALUES (0, 'No stock'), (50, 'Less than 72 hours'), (100, '72 hours or more');
INSERT INTO Positive_Bool (NCode, Display) VALUES (-1, 'Not Applicable'), (0, 'No'), (100, 'Yes');
INSERT INTO Positive_Bool_New (NCode, Display) VALUES (0, 'No'), (100, 'Yes');
INSERT INTO Admin_Distance (NCode, Display) VALUES (0, 'Less than 5 km'), (50, '5 to 20 km'), (100, 'More than 20 km');
INSERT INTO Food_Insecurity (NCode, Display) VALUES (0, 'None'), (50, 'Moderate'), (100, 'Severe');
INSERT INTO SafeHaven_Master (NCode, Display) VALUES (-1, 'Not Applicable'), (0, 'No Safe haven'), (50, 'Safe haven identified'), (100, 'Safe haven identified and assessed');
INSERT INTO InfraRank_Master (NCode, Display) VALUES (1, 'Critical'), (2, 'Important'), (3, 'Ordinary');
INSERT INTO InfraUse_Master (NCode, Display) VALUES (1, 'Education'), (2, 'Health'), (3, 'Government'), (4, 'Religious'), (5, 'Community');
INSERT INTO Mitigation_Plan (NCode, Display) VALUES (0, 'No'), (1, 'Yes');
INSERT INTO CALTETRO_Status (NCode, Display) VALUES ('Completed', 'Completed'), ('Pending', 'Pending');
INSERT INTO Urban_Rural (NCode, Display) VALUES (1, 'Urban'), (2, 'Rural');
INSERT INTO InfOwnershipType (NCode, Display) VALUES (1, 'Government'), (2, 'Private'), (3, 'Community');
INSERT INTO SettlementType (NCode, Display) VALUES (1, 'Village'), (2, 'Town');
INSERT INTO Hazard_Weightages (hzd_type, HazardName, Weightage) VALUES ('cyc', 'Cyclone', 1.0), ('tsu', 'Tsunami', 1.0), ('fld', 'Flood', 1.0), ('cun', 'Civil Unrest', 1.0), ('ava', 'Avalanches', 1.0), ('dbf', 'Debris Flow', 1.0), ('flf', 'Flash Flood', 1.0), ('rem', 'Remote Geohazard', 1.0), ('rkf', 'Rockfall', 1.0), ('eqk', 'Earthquake', 1.0), ('bnk', 'Bank Erosion', 1.0), ('ufl', 'Underground Flooding', 1.0), ('lds', 'Landslide', 1.0), ('drg', 'Drought', 1.0), ('fir', 'Fire', 1.0);

-- The administrator: user ID admin, password admin123 (User_NCode 1 cannot be renamed or disabled).
INSERT INTO User_Master (User_NCode, Restriction_NCode, User_ACode, User_Name, Passwords, ActiveFlag, User_Management, EntAddNew, EntEdit, EntDelete, EntFind_View, EntPrintPreview, EntPrint, Remarks, Create_User, Create_Date)
VALUES (1, NULL, 'admin', 'Administrator', 'admin123', 1, 1, 1, 1, 1, 1, 1, 1, 'Administrator', 'admin', '2024-01-01 00:00:00');

-- Activity zone questionnaire (Activity_Zone_Info): coded fields show and export their display
-- text (ListItemTable); the 13 FOCUS fields with Weightages make FOCUS' intervention capacity
-- index (13 x 0.033333 + 2 x 0.11111 = 1 / 1.525422695) and take PositiveValue after the
-- intervention. OrgTables lets frmDataValidation check the source table.
INSERT INTO DB_Management (Tables, Field_Name, DataType, Display_Name, Caption, ReadOnly, TrigerField, ExecuteScript, DisplayOrder, VisibleField, dgvColumnType, ListItemTable, ListValueField, ListDisplayField, Activity_Type, Activity_Name, Weightages, PositiveValue, ValueField, OrgTables, RequiredField, ValidationField, AllowNullValue, ValidMinValue, ValidMaxValue, ValidValue, InvalidValue, IssuesType) VALUES
('Activity_Zone', 's1', 'System.Int16', 'Susceptibility S1', 'Susceptibility S1', 0, NULL, NULL, 'A001', 1, 'ComboBox', 'Positive_Bool', 'NCode', 'Display', NULL, NULL, NULL, NULL, 0, 'vuln_param_stlmnt', 0, 1, 0, -1, 100, NULL, NULL, 'Error'),
('Activity_Zone', 's2a', 'System.Int16', 'Susceptibility S2a', 'Susceptibility S2a', 0, NULL, NULL, 'A002', 1, 'ComboBox', 'Positive_Bool', 'NCode', 'Display', NULL, NULL, NULL, NULL, 0, 'vuln_param_stlmnt', 0, 1, 0, -1, 100, NULL, NULL, 'Error'),
('Activity_Zone', 's2b', 'System.Int16', 'Susceptibility S2b', 'Susceptibility S2b', 0, NULL, NULL, 'A003', 1, 'ComboBox', 'Positive_Bool', 'NCode', 'Display', NULL, NULL, NULL, NULL, 0, 'vuln_param_stlmnt', 0, 1, 0, -1, 100, NULL, NULL, 'Error'),
('Activity_Zone', 's2c', 'System.Int16', 'Susceptibility S2c', 'Susceptibility S2c', 0, NULL, NULL, 'A004', 1, 'ComboBox', 'Positive_Bool', 'NCode', 'Display', NULL, NULL, NULL, NULL, 0, 'vuln_param_stlmnt', 0, 1, 0, -1, 100, NULL, NULL, 'Error'),
('Activity_Zone', 's2d', 'System.Int16', 'Susceptibility S2d', 'Susceptibility S2d', 0, NULL, NULL, 'A005', 1, 'ComboBox', 'Positive_Bool', 'NCode', 'Display', NULL, NULL, NULL, NULL, 0, 'vuln_param_stlmnt', 0, 1, 0, -1, 100, NULL, NULL, 'Error'),
('Activity_Zone', 's4', 'System.Int16', 'Access to tertiary care (S4)', 'Access to tertiary care (S4)', 0, NULL, NULL, 'A006', 1, 'ComboBox', 'TertiaryCare_Facilities', 'NCode', 'Display', NULL, NULL, NULL, NULL, 0, 'vuln_param_stlmnt', 0, 1, 0, -1, 100, NULL, NULL, 'Error'),
('Activity_Zone', 's6', 'System.Int16', 'Distance from administrative centre (S6)', 'Distance from administrative centre (S6)', 0, NULL, NULL, 'A007', 1, 'ComboBox', 'Admin_Distance', 'NCode', 'Display', NULL, NULL, NULL, NULL, 0, 'vuln_param_stlmnt', 0, 1, 0, -1, 100, NULL, NULL, 'Error'),
('Activity_Zone', 'c1a', 'System.Int16', 'Critical vital facility C1a', 'Critical vital facility C1a', 0, NULL, NULL, 'A008', 1, 'ComboBox', 'Positive_Bool', 'NCode', 'Display', 'FOCUS', 'Improve Critical vital facility C1a', 0.033333, 100, 1, 'vuln_param_stlmnt', 0, 1, 0, -1, 100, NULL, NULL, 'Error'),
('Activity_Zone', 'c1b', 'System.Int16', 'Critical vital facility C1b', 'Critical vital facility C1b', 0, NULL, NULL, 'A009', 1, 'ComboBox', 'Positive_Bool', 'NCode', 'Display', 'FOCUS', 'Improve Critical vital facility C1b', 0.033333, 100, 1, 'vuln_param_stlmnt', 0, 1, 0, -1, 100, NULL, NULL, 'Error'),
('Activity_Zone', 'c1c', 'System.Int16', 'Critical vital facility C1c', 'Critical vital facility C1c', 0, NULL, NULL, 'A010', 1, 'ComboBox', 'Positive_Bool', 'NCode', 'Display', 'FOCUS', 'Improve Critical vital facility C1c', 0.033333, 100, 1, 'vuln_param_stlmnt', 0, 1, 0, -1, 100, NULL, NULL, 'Error'),
('Activity_Zone', 'c2a', 'System.Int16', 'Critical lifeline facility C2a', 'Critical lifeline facility C2a', 0, NULL, NULL, 'A011', 1, 'ComboBox', 'Positive_Bool', 'NCode', 'Display', 'FOCUS', 'Improve Critical lifeline facility C2a', 0.033333, 100, 1, 'vuln_param_stlmnt', 0, 1, 0, -1, 100, NULL, NULL, 'Error'),
('Activity_Zone', 'c2b', 'System.Int16', 'Critical lifeline facility C2b', 'Critical lifeline facility C2b', 0, NULL, NULL, 'A012', 1, 'ComboBox', 'Positive_Bool', 'NCode', 'Display', 'FOCUS', 'Improve Critical lifeline facility C2b', 0.033333, 100, 1, 'vuln_param_stlmnt', 0, 1, 0, -1, 100, NULL, NULL, 'Error'),
('Activity_Zone', 'c2b_a', 'System.String', 'Critical lifeline facility C2b (means)', 'Critical lifeline facility C2b (means)', 0, NULL, NULL, 'A013', 1, 'Text', NULL, NULL, NULL, NULL, NULL, NULL, NULL, 0, 'vuln_param_stlmnt', 0, 0, 1, NULL, NULL, NULL, NULL, 'Error'),
('Activity_Zone', 'c2c', 'System.Int16', 'Critical lifeline facility C2c', 'Critical lifeline facility C2c', 0, NULL, NULL, 'A014', 1, 'ComboBox', 'Positive_Bool', 'NCode', 'Display', 'FOCUS', 'Improve Critical lifeline facility C2c', 0.033333, 100, 1, 'vuln_param_stlmnt', 0, 1, 0, -1, 100, NULL, NULL, 'Error'),
('Activity_Zone', 'c2d', 'System.Int16', 'Critical lifeline facility C2d', 'Critical lifeline facility C2d', 0, NULL, NULL, 'A015', 1, 'ComboBox', 'Positive_Bool', 'NCode', 'Display', 'FOCUS', 'Improve Critical lifeline facility C2d', 0.033333, 100, 1, 'vuln_param_stlmnt', 0, 1, 0, -1, 100, NULL, NULL, 'Error'),
('Activity_Zone', 'c2e', 'System.Int16', 'Critical lifeline facility C2e', 'Critical lifeline facility C2e', 0, NULL, NULL, 'A016', 1, 'ComboBox', 'Positive_Bool', 'NCode', 'Display', 'FOCUS', 'Improve Critical lifeline facility C2e', 0.033333, 100, 1, 'vuln_param_stlmnt', 0, 1, 0, -1, 100, NULL, NULL, 'Error'),
('Activity_Zone', 'c3ava', 'System.Int16', 'Early warning system - Avalanches', 'Early warning system - Avalanches', 0, NULL, NULL, 'A017', 1, 'ComboBox', 'Positive_Bool', 'NCode', 'Display', NULL, NULL, NULL, NULL, 0, 'vuln_param_stlmnt', 0, 1, 0, -1, 100, NULL, NULL, 'Error'),
('Activity_Zone', 'c3cun', 'System.Int16', 'Early warning system - Civil Unrest', 'Early warning system - Civil Unrest', 0, NULL, NULL, 'A018', 1, 'ComboBox', 'Positive_Bool', 'NCode', 'Display', NULL, NULL, NULL, NULL, 0, 'vuln_param_stlmnt', 0, 1, 0, -1, 100, NULL, NULL, 'Error'),
('Activity_Zone', 'c3cyc', 'System.Int16', 'Early warning system - Cyclone', 'Early warning system - Cyclone', 0, NULL, NULL, 'A019', 1, 'ComboBox', 'Positive_Bool', 'NCode', 'Display', NULL, NULL, NULL, NULL, 0, 'vuln_param_stlmnt', 0, 1, 0, -1, 100, NULL, NULL, 'Error'),
('Activity_Zone', 'c3lds', 'System.Int16', 'Early warning system - Landslide', 'Early warning system - Landslide', 0, NULL, NULL, 'A020', 1, 'ComboBox', 'Positive_Bool', 'NCode', 'Display', NULL, NULL, NULL, NULL, 0, 'vuln_param_stlmnt', 0, 1, 0, -1, 100, NULL, NULL, 'Error'),
('Activity_Zone', 'c3tsu', 'System.Int16', 'Early warning system - Tsunami', 'Early warning system - Tsunami', 0, NULL, NULL, 'A021', 1, 'ComboBox', 'Positive_Bool', 'NCode', 'Display', NULL, NULL, NULL, NULL, 0, 'vuln_param_stlmnt', 0, 1, 0, -1, 100, NULL, NULL, 'Error'),
('Activity_Zone', 'c3fld', 'System.Int16', 'Early warning system - Flood', 'Early warning system - Flood', 0, NULL, NULL, 'A022', 1, 'ComboBox', 'Positive_Bool', 'NCode', 'Display', NULL, NULL, NULL, NULL, 0, 'vuln_param_stlmnt', 0, 1, 0, -1, 100, NULL, NULL, 'Error'),
('Activity_Zone', 'c3dbf', 'System.Int16', 'Early warning system - Debris Flow', 'Early warning system - Debris Flow', 0, NULL, NULL, 'A023', 1, 'ComboBox', 'Positive_Bool', 'NCode', 'Display', NULL, NULL, NULL, NULL, 0, 'vuln_param_stlmnt', 0, 1, 0, -1, 100, NULL, NULL, 'Error'),
('Activity_Zone', 'c3flf', 'System.Int16', 'Early warning system - Flash Flood', 'Early warning system - Flash Flood', 0, NULL, NULL, 'A024', 1, 'ComboBox', 'Positive_Bool', 'NCode', 'Display', NULL, NULL, NULL, NULL, 0, 'vuln_param_stlmnt', 0, 1, 0, -1, 100, NULL, NULL, 'Error'),
('Activity_Zone', 'c3rem', 'System.Int16', 'Early warning system - Remote Geohazard', 'Early warning system - Remote Geohazard', 0, NULL, NULL, 'A025', 1, 'ComboBox', 'Positive_Bool', 'NCode', 'Display', NULL, NULL, NULL, NULL, 0, 'vuln_param_stlmnt', 0, 1, 0, -1, 100, NULL, NULL, 'Error'),
('Activity_Zone', 'c4a', 'System.Int16', 'Community level risk index C4a', 'Community level risk index C4a', 0, NULL, NULL, 'A026', 1, 'ComboBox', 'Positive_Bool', 'NCode', 'Display', 'FOCUS', 'Improve Community level risk index C4a', 0.033333, 100, 1, 'vuln_param_stlmnt', 0, 1, 0, -1, 100, NULL, NULL, 'Error'),
('Activity_Zone', 'c4b', 'System.Int16', 'Community level risk index C4b', 'Community level risk index C4b', 0, NULL, NULL, 'A027', 1, 'ComboBox', 'Positive_Bool', 'NCode', 'Display', 'FOCUS', 'Improve Community level risk index C4b', 0.033333, 100, 1, 'vuln_param_stlmnt', 0, 1, 0, -1, 100, NULL, NULL, 'Error'),
('Activity_Zone', 'c4c', 'System.Int16', 'Community level risk index C4c', 'Community level risk index C4c', 0, NULL, NULL, 'A028', 1, 'ComboBox', 'Positive_Bool', 'NCode', 'Display', 'FOCUS', 'Improve Community level risk index C4c', 0.033333, 100, 1, 'vuln_param_stlmnt', 0, 1, 0, -1, 100, NULL, NULL, 'Error'),
('Activity_Zone', 'c4d', 'System.Int16', 'Community level risk index C4d', 'Community level risk index C4d', 0, NULL, NULL, 'A029', 1, 'ComboBox', 'Positive_Bool', 'NCode', 'Display', 'FOCUS', 'Improve Community level risk index C4d', 0.033333, 100, 1, 'vuln_param_stlmnt', 0, 1, 0, -1, 100, NULL, NULL, 'Error'),
('Activity_Zone', 'c5', 'System.Int16', 'Emergency stocks (C5)', 'Emergency stocks (C5)', 0, NULL, NULL, 'A030', 1, 'ComboBox', 'EmergencyStock', 'NCode', 'Display', 'FOCUS', 'Improve Emergency stocks (C5)', 0.033333, 100, 1, 'vuln_param_stlmnt', 0, 1, 0, -1, 100, NULL, NULL, 'Error'),
('Activity_Zone', 'c6ava', 'System.Int16', 'Safe haven - Avalanches', 'Safe haven - Avalanches', 0, NULL, NULL, 'A031', 1, 'ComboBox', 'SafeHaven_Master', 'NCode', 'Display', NULL, NULL, NULL, NULL, 0, 'vuln_param_stlmnt', 0, 1, 0, -1, 100, NULL, NULL, 'Error'),
('Activity_Zone', 'c6cun', 'System.Int16', 'Safe haven - Civil Unrest', 'Safe haven - Civil Unrest', 0, NULL, NULL, 'A032', 1, 'ComboBox', 'SafeHaven_Master', 'NCode', 'Display', NULL, NULL, NULL, NULL, 0, 'vuln_param_stlmnt', 0, 1, 0, -1, 100, NULL, NULL, 'Error'),
('Activity_Zone', 'c6cyc', 'System.Int16', 'Safe haven - Cyclone', 'Safe haven - Cyclone', 0, NULL, NULL, 'A033', 1, 'ComboBox', 'SafeHaven_Master', 'NCode', 'Display', NULL, NULL, NULL, NULL, 0, 'vuln_param_stlmnt', 0, 1, 0, -1, 100, NULL, NULL, 'Error'),
('Activity_Zone', 'c6dbf', 'System.Int16', 'Safe haven - Debris Flow', 'Safe haven - Debris Flow', 0, NULL, NULL, 'A034', 1, 'ComboBox', 'SafeHaven_Master', 'NCode', 'Display', NULL, NULL, NULL, NULL, 0, 'vuln_param_stlmnt', 0, 1, 0, -1, 100, NULL, NULL, 'Error'),
('Activity_Zone', 'c6eqk', 'System.Int16', 'Safe haven - Earthquake', 'Safe haven - Earthquake', 0, NULL, NULL, 'A035', 1, 'ComboBox', 'SafeHaven_Master', 'NCode', 'Display', NULL, NULL, NULL, NULL, 0, 'vuln_param_stlmnt', 0, 1, 0, -1, 100, NULL, NULL, 'Error'),
('Activity_Zone', 'c6flf', 'System.Int16', 'Safe haven - Flash Flood', 'Safe haven - Flash Flood', 0, NULL, NULL, 'A036', 1, 'ComboBox', 'SafeHaven_Master', 'NCode', 'Display', NULL, NULL, NULL, NULL, 0, 'vuln_param_stlmnt', 0, 1, 0, -1, 100, NULL, NULL, 'Error'),
('Activity_Zone', 'c6fld', 'System.Int16', 'Safe haven - Flood', 'Safe haven - Flood', 0, NULL, NULL, 'A037', 1, 'ComboBox', 'SafeHaven_Master', 'NCode', 'Display', NULL, NULL, NULL, NULL, 0, 'vuln_param_stlmnt', 0, 1, 0, -1, 100, NULL, NULL, 'Error'),
('Activity_Zone', 'c6lds', 'System.Int16', 'Safe haven - Landslide', 'Safe haven - Landslide', 0, NULL, NULL, 'A038', 1, 'ComboBox', 'SafeHaven_Master', 'NCode', 'Display', NULL, NULL, NULL, NULL, 0, 'vuln_param_stlmnt', 0, 1, 0, -1, 100, NULL, NULL, 'Error'),
('Activity_Zone', 'c6rem', 'System.Int16', 'Safe haven - Remote Geohazard', 'Safe haven - Remote Geohazard', 0, NULL, NULL, 'A039', 1, 'ComboBox', 'SafeHaven_Master', 'NCode', 'Display', NULL, NULL, NULL, NULL, 0, 'vuln_param_stlmnt', 0, 1, 0, -1, 100, NULL, NULL, 'Error'),
('Activity_Zone', 'c6rkf', 'System.Int16', 'Safe haven - Rockfall', 'Safe haven - Rockfall', 0, NULL, NULL, 'A040', 1, 'ComboBox', 'SafeHaven_Master', 'NCode', 'Display', NULL, NULL, NULL, NULL, 0, 'vuln_param_stlmnt', 0, 1, 0, -1, 100, NULL, NULL, 'Error'),
('Activity_Zone', 'c6tsu', 'System.Int16', 'Safe haven - Tsunami', 'Safe haven - Tsunami', 0, NULL, NULL, 'A041', 1, 'ComboBox', 'SafeHaven_Master', 'NCode', 'Display', NULL, NULL, NULL, NULL, 0, 'vuln_param_stlmnt', 0, 1, 0, -1, 100, NULL, NULL, 'Error'),
('Activity_Zone', 'c7', 'System.Int16', 'Critical effective facility C7', 'Critical effective facility C7', 0, NULL, NULL, 'A042', 1, 'ComboBox', 'Positive_Bool', 'NCode', 'Display', NULL, NULL, NULL, NULL, 0, 'vuln_param_stlmnt', 0, 1, 0, -1, 100, NULL, NULL, 'Error'),
('Activity_Zone', 'c8', 'System.Int16', 'Critical effective facility C8', 'Critical effective facility C8', 0, NULL, NULL, 'A043', 1, 'ComboBox', 'Positive_Bool', 'NCode', 'Display', NULL, NULL, NULL, NULL, 0, 'vuln_param_stlmnt', 0, 1, 0, -1, 100, NULL, NULL, 'Error'),
('Activity_Zone', 'c9', 'System.Int16', 'Safe haven for the settlement (C9)', 'Safe haven for the settlement (C9)', 0, NULL, NULL, 'A044', 1, 'ComboBox', 'SafeHaven_Master', 'NCode', 'Display', NULL, NULL, NULL, NULL, 0, 'vuln_param_stlmnt', 0, 1, 0, -1, 100, NULL, NULL, 'Error'),
('Activity_Zone', 'a1', 'System.Int16', 'Livelihood assistance A1', 'Livelihood assistance A1', 0, NULL, NULL, 'A045', 1, 'Text', NULL, NULL, NULL, NULL, NULL, NULL, NULL, 0, 'vuln_param_stlmnt', 0, 1, 0, 0, 100, NULL, NULL, 'Error'),
('Activity_Zone', 'a2', 'System.Int16', 'Livelihood assistance A2', 'Livelihood assistance A2', 0, NULL, NULL, 'A046', 1, 'Text', NULL, NULL, NULL, NULL, NULL, NULL, NULL, 0, 'vuln_param_stlmnt', 0, 1, 0, 0, 100, NULL, NULL, 'Error'),
('Activity_Zone', 'a3', 'System.Int16', 'Livelihood assistance A3', 'Livelihood assistance A3', 0, NULL, NULL, 'A047', 1, 'Text', NULL, NULL, NULL, NULL, NULL, NULL, NULL, 0, 'vuln_param_stlmnt', 0, 1, 0, 0, 100, NULL, NULL, 'Error'),
('Activity_Zone', 'a4a', 'System.Int16', 'Capacity development A4a', 'Capacity development A4a', 0, NULL, NULL, 'A048', 1, 'ComboBox', 'Positive_Bool', 'NCode', 'Display', NULL, NULL, NULL, NULL, 0, 'vuln_param_stlmnt', 0, 1, 0, -1, 100, NULL, NULL, 'Error'),
('Activity_Zone', 'a4b', 'System.Int16', 'Capacity development A4b', 'Capacity development A4b', 0, NULL, NULL, 'A049', 1, 'ComboBox', 'Positive_Bool', 'NCode', 'Display', NULL, NULL, NULL, NULL, 0, 'vuln_param_stlmnt', 0, 1, 0, -1, 100, NULL, NULL, 'Error'),
('Activity_Zone', 'a4c', 'System.Int16', 'Capacity development A4c', 'Capacity development A4c', 0, NULL, NULL, 'A050', 1, 'ComboBox', 'Positive_Bool', 'NCode', 'Display', NULL, NULL, NULL, NULL, 0, 'vuln_param_stlmnt', 0, 1, 0, -1, 100, NULL, NULL, 'Error'),
('Activity_Zone', 'a4d', 'System.Int16', 'Capacity development A4d', 'Capacity development A4d', 0, NULL, NULL, 'A051', 1, 'ComboBox', 'Positive_Bool', 'NCode', 'Display', NULL, NULL, NULL, NULL, 0, 'vuln_param_stlmnt', 0, 1, 0, -1, 100, NULL, NULL, 'Error'),
('Activity_Zone', 'a4e', 'System.Int16', 'Capacity development A4e', 'Capacity development A4e', 0, NULL, NULL, 'A052', 1, 'ComboBox', 'Positive_Bool', 'NCode', 'Display', NULL, NULL, NULL, NULL, 0, 'vuln_param_stlmnt', 0, 1, 0, -1, 100, NULL, NULL, 'Error'),
('Activity_Zone', 'a4f', 'System.Int16', 'Capacity development A4f', 'Capacity development A4f', 0, NULL, NULL, 'A053', 1, 'ComboBox', 'Positive_Bool', 'NCode', 'Display', NULL, NULL, NULL, NULL, 0, 'vuln_param_stlmnt', 0, 1, 0, -1, 100, NULL, NULL, 'Error'),
('Activity_Zone', 'a4g', 'System.Int16', 'Capacity development A4g', 'Capacity development A4g', 0, NULL, NULL, 'A054', 1, 'ComboBox', 'Positive_Bool', 'NCode', 'Display', NULL, NULL, NULL, NULL, 0, 'vuln_param_stlmnt', 0, 1, 0, -1, 100, NULL, NULL, 'Error'),
('Activity_Zone', 'a4h', 'System.Int16', 'Capacity development A4h', 'Capacity development A4h', 0, NULL, NULL, 'A055', 1, 'ComboBox', 'Positive_Bool', 'NCode', 'Display', NULL, NULL, NULL, NULL, 0, 'vuln_param_stlmnt', 0, 1, 0, -1, 100, NULL, NULL, 'Error'),
('Activity_Zone', 'a5', 'System.Int16', 'Livelihood assistance A5', 'Livelihood assistance A5', 0, NULL, NULL, 'A056', 1, 'Text', NULL, NULL, NULL, NULL, NULL, NULL, NULL, 0, 'vuln_param_stlmnt', 0, 1, 0, 0, 100, NULL, NULL, 'Error'),
('Activity_Zone', 'a6a', 'System.Int16', 'Adaptive capacity A6a', 'Adaptive capacity A6a', 0, NULL, NULL, 'A057', 1, 'Text', NULL, NULL, NULL, NULL, NULL, NULL, NULL, 0, 'vuln_param_stlmnt', 0, 1, 0, 0, 100, NULL, NULL, 'Error'),
('Activity_Zone', 'a6b', 'System.Int16', 'Adaptive capacity A6b', 'Adaptive capacity A6b', 0, NULL, NULL, 'A058', 1, 'Text', NULL, NULL, NULL, NULL, NULL, NULL, NULL, 0, 'vuln_param_stlmnt', 0, 1, 0, 0, 100, NULL, NULL, 'Error'),
('Activity_Zone', 'a6c', 'System.Int16', 'Adaptive capacity A6c', 'Adaptive capacity A6c', 0, NULL, NULL, 'A059', 1, 'Text', NULL, NULL, NULL, NULL, NULL, NULL, NULL, 0, 'vuln_param_stlmnt', 0, 1, 0, 0, 100, NULL, NULL, 'Error');
-- Scores computed from the living zones. Activity_Zone rows are applied before the Living_Zone
-- rows, so they may use only the raw living zone fields (Child(az_lz)); Living_Zone rows may use
-- anything of the parent (Parent(az_lz)); the hazard vulnerabilities of a living zone need its
-- mhz_Adaptive_Capacity, which only the activity zone computes. s3 = share of children, elderly and disabled people,
-- s5 = share of houses of types C to E, both in % like the other susceptibility answers.
INSERT INTO DB_Management (Tables, Field_Name, DataType, Display_Name, Caption, ReadOnly, TrigerField, ExecuteScript, DisplayOrder, VisibleField, dgvColumnType, ListItemTable, ListValueField, ListDisplayField, Activity_Type, Activity_Name, Weightages, PositiveValue, ValueField, OrgTables, RequiredField, ValidationField, AllowNullValue, ValidMinValue, ValidMaxValue, ValidValue, InvalidValue, IssuesType) VALUES
('Activity_Zone', 'Total_Population', 'System.Int32', 'Total Population', 'Population of the activity zone', 1, 'p1', 'Sum(Child(az_lz).p1)', 'B001', 1, 'Text', NULL, NULL, NULL, NULL, NULL, NULL, NULL, 0, NULL, 0, 0, 1, NULL, NULL, NULL, NULL, 'Error'),
('Activity_Zone', 's3', 'System.Double', 'Vulnerable population (S3)', 'Share of children, elderly and disabled people (%)', 1, 'p1,p2c,p2e,p2f', '(Sum(Child(az_lz).p2c) + Sum(Child(az_lz).p2e) + Sum(Child(az_lz).p2f)) * 100.0 / Sum(Child(az_lz).p1)', 'B002', 1, 'Text', NULL, NULL, NULL, NULL, NULL, NULL, NULL, 0, NULL, 0, 0, 1, NULL, NULL, NULL, NULL, 'Error'),
('Activity_Zone', 's5', 'System.Double', 'Vulnerable housing (S5)', 'Share of houses of types C to E (%)', 1, 'h1a,h1b,h1c,h1d,h1e', '(Sum(Child(az_lz).h1c) + Sum(Child(az_lz).h1d) + Sum(Child(az_lz).h1e)) * 100.0 / (Sum(Child(az_lz).h1a) + Sum(Child(az_lz).h1b) + Sum(Child(az_lz).h1c) + Sum(Child(az_lz).h1d) + Sum(Child(az_lz).h1e))', 'B003', 1, 'Text', NULL, NULL, NULL, NULL, NULL, NULL, NULL, 0, NULL, 0, 0, 1, NULL, NULL, NULL, NULL, 'Error'),
('Living_Zone', 'p1', 'System.Int32', 'Population', 'Population', 0, NULL, NULL, 'A001', 1, 'Text', NULL, NULL, NULL, NULL, NULL, NULL, NULL, 0, 'vuln_param_lz', 0, 1, 0, 0, 100000, NULL, NULL, 'Error'),
('Living_Zone', 'p2a', 'System.Int32', 'Male', 'Male', 0, NULL, NULL, 'A002', 1, 'Text', NULL, NULL, NULL, NULL, NULL, NULL, NULL, 0, 'vuln_param_lz', 0, 1, 0, 0, 100000, NULL, NULL, 'Error'),
('Living_Zone', 'p2b', 'System.Int32', 'Female', 'Female', 0, NULL, NULL, 'A003', 1, 'Text', NULL, NULL, NULL, NULL, NULL, NULL, NULL, 0, 'vuln_param_lz', 0, 1, 0, 0, 100000, NULL, NULL, 'Error'),
('Living_Zone', 'p2c', 'System.Int32', 'Children (<12 yrs)', 'Children (<12 yrs)', 0, NULL, NULL, 'A004', 1, 'Text', NULL, NULL, NULL, NULL, NULL, NULL, NULL, 0, 'vuln_param_lz', 0, 1, 0, 0, 100000, NULL, NULL, 'Error'),
('Living_Zone', 'p2d', 'System.Int32', 'Adults (12 to 60 yrs)', 'Adults (12 to 60 yrs)', 0, NULL, NULL, 'A005', 1, 'Text', NULL, NULL, NULL, NULL, NULL, NULL, NULL, 0, 'vuln_param_lz', 0, 1, 0, 0, 100000, NULL, NULL, 'Error'),
('Living_Zone', 'p2e', 'System.Int32', 'Senior citizens (>60 yrs)', 'Senior citizens (>60 yrs)', 0, NULL, NULL, 'A006', 1, 'Text', NULL, NULL, NULL, NULL, NULL, NULL, NULL, 0, 'vuln_param_lz', 0, 1, 0, 0, 100000, NULL, NULL, 'Error'),
('Living_Zone', 'p2f', 'System.Int32', 'Persons with disability', 'Persons with disability', 0, NULL, NULL, 'A007', 1, 'Text', NULL, NULL, NULL, NULL, NULL, NULL, NULL, 0, 'vuln_param_lz', 0, 1, 0, 0, 100000, NULL, NULL, 'Error'),
('Living_Zone', 'p2g', 'System.Int32', 'Pregnant and lactating women', 'Pregnant and lactating women', 0, NULL, NULL, 'A008', 1, 'Text', NULL, NULL, NULL, NULL, NULL, NULL, NULL, 0, 'vuln_param_lz', 0, 1, 0, 0, 100000, NULL, NULL, 'Error'),
('Living_Zone', 'h1a', 'System.Int32', 'Houses type A', 'Houses type A', 0, NULL, NULL, 'A009', 1, 'Text', NULL, NULL, NULL, NULL, NULL, NULL, NULL, 0, 'vuln_param_lz', 0, 1, 0, 0, 100000, NULL, NULL, 'Error'),
('Living_Zone', 'h1b', 'System.Int32', 'Houses type B', 'Houses type B', 0, NULL, NULL, 'A010', 1, 'Text', NULL, NULL, NULL, NULL, NULL, NULL, NULL, 0, 'vuln_param_lz', 0, 1, 0, 0, 100000, NULL, NULL, 'Error'),
('Living_Zone', 'h1c', 'System.Int32', 'Houses type C', 'Houses type C', 0, NULL, NULL, 'A011', 1, 'Text', NULL, NULL, NULL, NULL, NULL, NULL, NULL, 0, 'vuln_param_lz', 0, 1, 0, 0, 100000, NULL, NULL, 'Error'),
('Living_Zone', 'h1d', 'System.Int32', 'Houses type D', 'Houses type D', 0, NULL, NULL, 'A012', 1, 'Text', NULL, NULL, NULL, NULL, NULL, NULL, NULL, 0, 'vuln_param_lz', 0, 1, 0, 0, 100000, NULL, NULL, 'Error'),
('Living_Zone', 'h1e', 'System.Int32', 'Houses type E', 'Houses type E', 0, NULL, NULL, 'A013', 1, 'Text', NULL, NULL, NULL, NULL, NULL, NULL, NULL, 0, 'vuln_param_lz', 0, 1, 0, 0, 100000, NULL, NULL, 'Error'),
('Living_Zone', 's3', 'System.Double', 'Vulnerable population (S3)', 'Share of children, elderly and disabled people (%)', 1, 'p1,p2c,p2e,p2f', '(p2c + p2e + p2f) * 100.0 / p1', 'B001', 1, 'Text', NULL, NULL, NULL, NULL, NULL, NULL, NULL, 0, NULL, 0, 0, 1, NULL, NULL, NULL, NULL, 'Error'),
('Living_Zone', 's5', 'System.Double', 'Vulnerable housing (S5)', 'Share of houses of types C to E (%)', 1, 'h1a,h1b,h1c,h1d,h1e', '(h1c + h1d + h1e) * 100.0 / (h1a + h1b + h1c + h1d + h1e)', 'B002', 1, 'Text', NULL, NULL, NULL, NULL, NULL, NULL, NULL, 0, NULL, 0, 0, 1, NULL, NULL, NULL, NULL, 'Error'),
('Living_Zone', 'mhz_Adaptive_Capacity', 'System.Double', 'Adaptive Capacity', 'Adaptive capacity of the activity zone', 1, 'mhz_Adaptive_Capacity', 'Parent(az_lz).mhz_Adaptive_Capacity', 'B003', 1, 'Text', NULL, NULL, NULL, NULL, NULL, NULL, NULL, 0, NULL, 0, 0, 1, NULL, NULL, NULL, NULL, 'Error'),
('settlement', 'Total_Population', 'System.Int32', 'Total Population', 'Population of the settlement', 1, 'p1', 'Sum(Child(set_lz).p1)', 'B001', 1, 'Text', NULL, NULL, NULL, NULL, NULL, NULL, NULL, 0, NULL, 0, 0, 1, NULL, NULL, NULL, NULL, 'Error'),
('settlement', 'Total_Household', 'System.Int32', 'Total Households', 'Households of the settlement', 1, 'h1a,h1b,h1c,h1d,h1e', 'Sum(Child(set_lz).h1a) + Sum(Child(set_lz).h1b) + Sum(Child(set_lz).h1c) + Sum(Child(set_lz).h1d) + Sum(Child(set_lz).h1e)', 'B002', 1, 'Text', NULL, NULL, NULL, NULL, NULL, NULL, NULL, 0, NULL, 0, 0, 1, NULL, NULL, NULL, NULL, 'Error'),
('settlement', 'Susceptibility', 'System.Double', 'Susceptibility', 'Susceptibility of the settlement', 1, 'mhz_Susceptibility', 'Avg(Child(set_az).mhz_Susceptibility)', 'B003', 1, 'Text', NULL, NULL, NULL, NULL, NULL, NULL, NULL, 0, NULL, 0, 0, 1, NULL, NULL, NULL, NULL, 'Error'),
('settlement', 'Adaptive_Capacity', 'System.Double', 'Adaptive Capacity', 'Adaptive capacity of the settlement', 1, 'mhz_Adaptive_Capacity', 'Avg(Child(set_az).mhz_Adaptive_Capacity)', 'B004', 1, 'Text', NULL, NULL, NULL, NULL, NULL, NULL, NULL, 0, NULL, 0, 0, 1, NULL, NULL, NULL, NULL, 'Error'),
('settlement', 'dorvomex_id', 'System.Int32', 'DORVOMEX ID', 'DORVOMEX ID of the settlement', 1, NULL, NULL, 'A001', 1, 'Text', NULL, NULL, NULL, NULL, NULL, NULL, NULL, 0, NULL, 0, 0, 1, NULL, NULL, NULL, NULL, 'Error'),
('settlement', 'stlmnt_n_en', 'System.String', 'Settlement Name', 'Name of the settlement', 1, NULL, NULL, 'A002', 1, 'Text', NULL, NULL, NULL, NULL, NULL, NULL, NULL, 0, NULL, 0, 0, 1, NULL, NULL, NULL, NULL, 'Error');
-- Source-table checks only (no Tables): keys, names and relations of the geodatabase layers.
INSERT INTO DB_Management (Tables, Field_Name, DataType, Display_Name, Caption, ReadOnly, TrigerField, ExecuteScript, DisplayOrder, VisibleField, dgvColumnType, ListItemTable, ListValueField, ListDisplayField, Activity_Type, Activity_Name, Weightages, PositiveValue, ValueField, OrgTables, RequiredField, ValidationField, AllowNullValue, ValidMinValue, ValidMaxValue, ValidValue, InvalidValue, IssuesType) VALUES
(NULL, 'dorvomex_id', 'System.Int32', 'DORVOMEX ID', 'DORVOMEX ID', 0, NULL, NULL, 'V001', 1, 'Text', NULL, NULL, NULL, NULL, NULL, NULL, NULL, 0, 'adm1,adm2,settlement,activity_zone,living_zone,vuln_param_stlmnt', 1, 1, 0, NULL, NULL, NULL, NULL, 'Error'),
(NULL, 'adm1_id', 'System.Int32', 'Province ID', 'Province ID', 0, NULL, NULL, 'V002', 1, 'Text', NULL, NULL, NULL, NULL, NULL, NULL, NULL, 0, 'adm1,adm2', 1, 1, 0, NULL, NULL, NULL, NULL, 'Error'),
(NULL, 'dorvomex_dist_id', 'System.Int32', 'District DORVOMEX ID', 'District DORVOMEX ID', 0, NULL, NULL, 'V003', 1, 'Text', NULL, NULL, NULL, NULL, NULL, NULL, NULL, 0, 'settlement', 1, 1, 0, NULL, NULL, NULL, NULL, 'Error'),
(NULL, 'local_id', 'System.Int32', 'Local ID', 'Local ID', 0, NULL, NULL, 'V004', 1, 'Text', NULL, NULL, NULL, NULL, NULL, NULL, NULL, 0, 'activity_zone,living_zone', 1, 1, 0, NULL, NULL, NULL, NULL, 'Error'),
(NULL, 'lz_id', 'System.Int32', 'Living Zone ID', 'Living Zone ID', 0, NULL, NULL, 'V005', 1, 'Text', NULL, NULL, NULL, NULL, NULL, NULL, NULL, 0, 'living_zone,vuln_param_lz,LZ_Exposure', 1, 1, 0, NULL, NULL, NULL, NULL, 'Error'),
(NULL, 'adm0_n_en', 'System.String', 'Country', 'Country', 0, NULL, NULL, 'V006', 1, 'Text', NULL, NULL, NULL, NULL, NULL, NULL, NULL, 0, 'adm0', 1, 1, 0, NULL, NULL, NULL, NULL, 'Error'),
(NULL, 'adm1_n_en', 'System.String', 'Province/State', 'Province/State', 0, NULL, NULL, 'V007', 1, 'Text', NULL, NULL, NULL, NULL, NULL, NULL, NULL, 0, 'adm1', 1, 1, 0, NULL, NULL, NULL, NULL, 'Error'),
(NULL, 'adm2_n_en', 'System.String', 'District', 'District', 0, NULL, NULL, 'V008', 1, 'Text', NULL, NULL, NULL, NULL, NULL, NULL, NULL, 0, 'adm2', 1, 1, 0, NULL, NULL, NULL, NULL, 'Error'),
(NULL, 'hq_n_en', 'System.String', 'District headquarters', 'District headquarters', 0, NULL, NULL, 'V009', 1, 'Text', NULL, NULL, NULL, NULL, NULL, NULL, NULL, 0, 'adm2', 0, 0, 1, NULL, NULL, NULL, NULL, 'Error'),
(NULL, 'stlmnt_n_en', 'System.String', 'Settlement Name', 'Settlement Name', 0, NULL, NULL, 'V010', 1, 'Text', NULL, NULL, NULL, NULL, NULL, NULL, NULL, 0, 'settlement', 1, 1, 0, NULL, NULL, NULL, NULL, 'Error'),
(NULL, 'caltetro_status', 'System.String', 'CALTETRO Status', 'CALTETRO Status', 0, NULL, NULL, 'V011', 1, 'Text', NULL, NULL, NULL, NULL, NULL, NULL, NULL, 0, 'settlement', 1, 1, 0, NULL, NULL, 'Completed,Pending', NULL, 'Error'),
(NULL, 'az_n_en', 'System.String', 'Activity Zone Name', 'Activity Zone Name', 0, NULL, NULL, 'V012', 1, 'Text', NULL, NULL, NULL, NULL, NULL, NULL, NULL, 0, 'activity_zone', 1, 1, 0, NULL, NULL, NULL, NULL, 'Error'),
(NULL, 'lz_n_en', 'System.String', 'Living Zone Name', 'Living Zone Name', 0, NULL, NULL, 'V013', 1, 'Text', NULL, NULL, NULL, NULL, NULL, NULL, NULL, 0, 'living_zone', 1, 1, 0, NULL, NULL, NULL, NULL, 'Error'),
(NULL, 'hzdz_id', 'System.String', 'Hazard Zone ID', 'Hazard Zone ID', 0, NULL, NULL, 'V014', 1, 'Text', NULL, NULL, NULL, NULL, NULL, NULL, NULL, 0, 'hazard_zone,LZ_Exposure', 1, 1, 0, NULL, NULL, NULL, NULL, 'Error'),
(NULL, 'hzd_type', 'System.String', 'Hazard Type', 'Hazard Type', 0, NULL, NULL, 'V015', 1, 'Text', NULL, NULL, NULL, NULL, NULL, NULL, NULL, 0, 'hazard_zone,LZ_Exposure', 1, 1, 0, NULL, NULL, 'cyc,tsu,fld,cun,ava,dbf,flf,rem,rkf,eqk,bnk,ufl,lds,drg,fir', NULL, 'Error'),
(NULL, 'return_period', 'System.String', 'Return Period', 'Return Period', 0, NULL, NULL, 'V016', 1, 'Text', NULL, NULL, NULL, NULL, NULL, NULL, NULL, 0, 'hazard_zone,LZ_Exposure', 1, 1, 0, NULL, NULL, 'frequent,generational,rare', NULL, 'Error'),
(NULL, 'intensity', 'System.String', 'Intensity', 'Intensity', 0, NULL, NULL, 'V017', 1, 'Text', NULL, NULL, NULL, NULL, NULL, NULL, NULL, 0, 'hazard_zone,LZ_Exposure', 1, 1, 0, NULL, NULL, 'high,medium,low', NULL, 'Error'),
(NULL, 'LZ_HZ_ID', 'System.String', 'Living Zone Hazard Zone ID', 'Living Zone Hazard Zone ID', 0, NULL, NULL, 'V018', 1, 'Text', NULL, NULL, NULL, NULL, NULL, NULL, NULL, 0, 'LZ_Exposure', 1, 1, 0, NULL, NULL, NULL, NULL, 'Error'),
(NULL, 'PopExposed', 'System.Int32', 'Population Exposed', 'Population Exposed', 0, NULL, NULL, 'V019', 1, 'Text', NULL, NULL, NULL, NULL, NULL, NULL, NULL, 0, 'LZ_Exposure', 1, 1, 0, 0, 100000, NULL, NULL, 'Error'),
(NULL, 'Inf_ID', 'System.String', 'Infrastructure ID', 'Infrastructure ID', 0, NULL, NULL, 'V020', 1, 'Text', NULL, NULL, NULL, NULL, NULL, NULL, NULL, 0, 'Infrastructure', 1, 1, 0, NULL, NULL, NULL, NULL, 'Error'),
(NULL, 'name', 'System.String', 'Infrastructure Name', 'Infrastructure Name', 0, NULL, NULL, 'V021', 1, 'Text', NULL, NULL, NULL, NULL, NULL, NULL, NULL, 0, 'Infrastructure', 1, 1, 0, NULL, NULL, NULL, NULL, 'Error');

-- Columns of Analysis offered by frmCustomized: General and Raw here; every other column of
-- Analysis and every *Risk*/*Vulnerability*/*Exposure*/*Coping_Capacity* settlement column is
-- added at import as Scores.
INSERT INTO Analysis_Man (FieldName, DisplayName, InfoType, SortOrder) VALUES
('dorvomex_id', 'DORVOMEX ID', 'General', 'A01'),
('stlmnt_n_en', 'Settlement Name', 'General', 'A02'),
('adm0_n_en', 'Country', 'General', 'A03'),
('adm1_n_en', 'Province/State', 'General', 'A04'),
('adm2_n_en', 'District', 'General', 'A05'),
('caltetro_status', 'CALTETRO Status', 'General', 'A06'),
('LatY', 'Latitude', 'General', 'A07'),
('LongX', 'Longitude', 'General', 'A08'),
('udate', 'Survey Date', 'General', 'A09'),
('Total_Population', 'Total Population', 'General', 'A10'),
('Total_Household', 'Total Households', 'General', 'A11'),
('Village_Priority_Rank', 'Village Priority Rank', 'Scores', 'AScr01'),
('FocusIntIndex', 'FOCUS'' Intervention Capacity Index', 'Scores', 'AScr02'),
('TotHazard', 'Prone to Hazards (No)', 'Scores', 'AScr03'),
('Hazard_Name', 'Prone to Hazards (Name)', 'Scores', 'AScr04'),
('s1', 'Susceptibility S1', 'Raw', 'R001'),
('s2a', 'Susceptibility S2a', 'Raw', 'R002'),
('s2b', 'Susceptibility S2b', 'Raw', 'R003'),
('s2c', 'Susceptibility S2c', 'Raw', 'R004'),
('s2d', 'Susceptibility S2d', 'Raw', 'R005'),
('s4', 'Access to tertiary care (S4)', 'Raw', 'R006'),
('s6', 'Distance from administrative centre (S6)', 'Raw', 'R007'),
('c1a', 'Critical vital facility C1a', 'Raw', 'R008'),
('c1b', 'Critical vital facility C1b', 'Raw', 'R009'),
('c1c', 'Critical vital facility C1c', 'Raw', 'R010'),
('c2a', 'Critical lifeline facility C2a', 'Raw', 'R011'),
('c2b', 'Critical lifeline facility C2b', 'Raw', 'R012'),
('c2b_a', 'Critical lifeline facility C2b (means)', 'Raw', 'R013'),
('c2c', 'Critical lifeline facility C2c', 'Raw', 'R014'),
('c2d', 'Critical lifeline facility C2d', 'Raw', 'R015'),
('c2e', 'Critical lifeline facility C2e', 'Raw', 'R016'),
('c3ava', 'Early warning system - Avalanches', 'Raw', 'R017'),
('c3cun', 'Early warning system - Civil Unrest', 'Raw', 'R018'),
('c3cyc', 'Early warning system - Cyclone', 'Raw', 'R019'),
('c3lds', 'Early warning system - Landslide', 'Raw', 'R020'),
('c3tsu', 'Early warning system - Tsunami', 'Raw', 'R021'),
('c3fld', 'Early warning system - Flood', 'Raw', 'R022'),
('c3dbf', 'Early warning system - Debris Flow', 'Raw', 'R023'),
('c3flf', 'Early warning system - Flash Flood', 'Raw', 'R024'),
('c3rem', 'Early warning system - Remote Geohazard', 'Raw', 'R025'),
('c4a', 'Community level risk index C4a', 'Raw', 'R026'),
('c4b', 'Community level risk index C4b', 'Raw', 'R027'),
('c4c', 'Community level risk index C4c', 'Raw', 'R028'),
('c4d', 'Community level risk index C4d', 'Raw', 'R029'),
('c5', 'Emergency stocks (C5)', 'Raw', 'R030'),
('c6ava', 'Safe haven - Avalanches', 'Raw', 'R031'),
('c6cun', 'Safe haven - Civil Unrest', 'Raw', 'R032'),
('c6cyc', 'Safe haven - Cyclone', 'Raw', 'R033'),
('c6dbf', 'Safe haven - Debris Flow', 'Raw', 'R034'),
('c6eqk', 'Safe haven - Earthquake', 'Raw', 'R035'),
('c6flf', 'Safe haven - Flash Flood', 'Raw', 'R036'),
('c6fld', 'Safe haven - Flood', 'Raw', 'R037'),
('c6lds', 'Safe haven - Landslide', 'Raw', 'R038'),
('c6rem', 'Safe haven - Remote Geohazard', 'Raw', 'R039'),
('c6rkf', 'Safe haven - Rockfall', 'Raw', 'R040'),
('c6tsu', 'Safe haven - Tsunami', 'Raw', 'R041'),
('c7', 'Critical effective facility C7', 'Raw', 'R042'),
('c8', 'Critical effective facility C8', 'Raw', 'R043'),
('c9', 'Safe haven for the settlement (C9)', 'Raw', 'R044'),
('a1', 'Livelihood assistance A1', 'Raw', 'R045'),
('a2', 'Livelihood assistance A2', 'Raw', 'R046'),
('a3', 'Livelihood assistance A3', 'Raw', 'R047'),
('a4a', 'Capacity development A4a', 'Raw', 'R048'),
('a4b', 'Capacity development A4b', 'Raw', 'R049'),
('a4c', 'Capacity development A4c', 'Raw', 'R050'),
('a4d', 'Capacity development A4d', 'Raw', 'R051'),
('a4e', 'Capacity development A4e', 'Raw', 'R052'),
('a4f', 'Capacity development A4f', 'Raw', 'R053'),
('a4g', 'Capacity development A4g', 'Raw', 'R054'),
('a4h', 'Capacity development A4h', 'Raw', 'R055'),
('a5', 'Livelihood assistance A5', 'Raw', 'R056'),
('a6a', 'Adaptive capacity A6a', 'Raw', 'R057'),
('a6b', 'Adaptive capacity A6b', 'Raw', 'R058'),
('a6c', 'Adaptive capacity A6c', 'Raw', 'R059'),
('c4', 'Community level risk index C4 (number of Yes)', 'Raw', 'R060'),
('cdate', 'Survey Start Date', 'Raw', 'R061'),
('LZ_Count', 'No of Living Zones', 'Raw', 'R062'),
('Sum_p1', 'Population (total)', 'Raw', 'R063'),
('Sum_p2a', 'Male (total)', 'Raw', 'R064'),
('Sum_p2b', 'Female (total)', 'Raw', 'R065'),
('Sum_p2c', 'Children (<12 yrs) (total)', 'Raw', 'R066'),
('Sum_p2d', 'Adults (12 to 60 yrs) (total)', 'Raw', 'R067'),
('Sum_p2e', 'Senior citizens (>60 yrs) (total)', 'Raw', 'R068'),
('Sum_p2f', 'Persons with disability (total)', 'Raw', 'R069'),
('Sum_p2g', 'Pregnant and lactating women (total)', 'Raw', 'R070'),
('Sum_h1a', 'Houses type A (total)', 'Raw', 'R071'),
('Sum_h1b', 'Houses type B (total)', 'Raw', 'R072'),
('Sum_h1c', 'Houses type C (total)', 'Raw', 'R073'),
('Sum_h1d', 'Houses type D (total)', 'Raw', 'R074'),
('Sum_h1e', 'Houses type E (total)', 'Raw', 'R075');

-- Villages of the weather monitoring programme.
INSERT INTO WM_Vlg_Master (ID, Country, DORVOMEX_ID, Village_Name, ctr_vlg, District) VALUES
(1, 'AF', 'AF0101001', 'Village1', 'AF-Village1', 'District One'),
(2, 'PK', 'PK0201001', 'Village2', 'PK-Village2', 'District Two'),
(3, 'TJ', 'TJ0301001', 'Village3', 'TJ-Village3', 'District Three');
-- Grid columns and combo items of FrmWMP_Entry.
INSERT INTO WMP_DB_Management (Table_Name, Column_Name, Column_Caption, Data_Type, dgvColumnType, ComboBox_Item, ReadOnly, VisibleField, dgv_Column_Width, DisplayOrder) VALUES
('WMP', 'ID', 'ID', 'System.Int32', 'Text', NULL, 1, 1, 50, 1),
('WMP', 'District_Name', 'District', 'System.String', 'Text', NULL, 1, 1, 120, 2),
('WMP', 'DORVOMEX_ID', 'Village', 'System.String', 'Text', NULL, 1, 1, 120, 3),
('WMP', 'Observation_Date', 'Observation Date', 'System.DateTime', 'Text', NULL, 1, 1, 90, 4),
('WMP', 'Avalanche_Occurs', 'Avalanche Occurs', 'System.String', 'ComboBox', 'Yes,No', 1, 1, 70, 5),
('WMP', 'Snow_Depth', 'Snow Depth (cm)', 'System.Double', 'Text', NULL, 1, 1, 70, 6),
('WMP', 'Snowfall_Amount', 'Snowfall Amount (cm)', 'System.Double', 'Text', NULL, 1, 1, 70, 7),
('WMP', 'Is_Snowfall_Rate_Greater', 'Snowfall Rate Greater', 'System.String', 'ComboBox', 'Yes,No', 1, 1, 70, 8),
('WMP', 'Wind_Speed', 'Wind Speed (m/s)', 'System.Double', 'Text', NULL, 1, 1, 70, 9),
('WMP', 'Wind_Direction', 'Wind Direction', 'System.String', 'Text', NULL, 1, 1, 70, 10),
('WMP', 'Max_Temperature', 'Max Temperature', 'System.Double', 'Text', NULL, 1, 1, 70, 11),
('WMP', 'Min_Temperature', 'Min Temperature', 'System.Double', 'Text', NULL, 1, 1, 70, 12),
('WMP', 'Freezing_Mountain_Top', 'Freezing Mountain Top', 'System.String', 'ComboBox', 'Yes,No', 1, 1, 70, 13),
('WMP', 'Did_it_Rain', 'Did it Rain', 'System.String', 'ComboBox', 'Yes,No', 1, 1, 70, 14),
('WMP', 'Rainfall_Amount', 'Rainfall Amount (mm)', 'System.Double', 'Text', NULL, 1, 1, 70, 15),
('WMP', 'Remarks_CountryTeam', 'Remarks (Country Team)', 'System.String', 'Text', NULL, 1, 1, 150, 16),
('WMP', 'Remarks_Consultant', 'Remarks (Consultant)', 'System.String', 'Text', NULL, 1, 1, 150, 17),
('WMP', 'Global_ID', 'Global ID', 'System.String', 'Text', NULL, 1, 0, NULL, 18),
('WMP', 'Entry_By', 'Entry By', 'System.String', 'Text', NULL, 1, 1, 70, 19),
('WMP', 'Entry_Date', 'Entry Date', 'System.DateTime', 'Text', NULL, 1, 1, 90, 20),
('WMP', 'Modify_By', 'Modify By', 'System.String', 'Text', NULL, 1, 0, NULL, 21),
('WMP', 'Modify_Date', 'Modify Date', 'System.DateTime', 'Text', NULL, 1, 0, NULL, 22);

COMMIT;
