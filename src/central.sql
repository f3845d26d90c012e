-- The central SQL Server databases WMS and WeatherDB, each a plain SQLite script that the OleDb
-- stand-in opens as <SQLServer setting folder>/<Initial Catalog>.db:
--     sqlite3 SQLServer/WMS.db < central.sql; sqlite3 SQLServer/WeatherDB.db < central.sql
-- Table WMP has the columns of the local one. The uploads number ID themselves (MAX+1 onwards),
-- so it is a plain key that keeps the numbers given.
CREATE TABLE WMP (ID INTEGER PRIMARY KEY, Global_ID VARCHAR(50), dorvomex_id VARCHAR(50), District_Name VARCHAR(100), Observation_Date DATETIME, avalanche_occurs VARCHAR(3), snow_depth DOUBLE, snowfall_amount DOUBLE, is_snowfall_rate_greater VARCHAR(3), wind_speed DOUBLE, wind_direction VARCHAR(50), max_temperature DOUBLE, min_temperature DOUBLE, freezing_mountain_top VARCHAR(3), did_it_rain VARCHAR(3), rainfall_amount DOUBLE, Entry_By VARCHAR(10), Entry_Date DATETIME, Modify_By VARCHAR(10), Modify_Date DATETIME, Remarks_CountryTeam VARCHAR(255), Remarks_Consultant VARCHAR(255));
