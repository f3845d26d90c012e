#!/bin/sh
# Builds the test file geodatabase from the CSV files beside this script.
# Usage: make_gdb.sh OUT.gdb [--no-exposure | --eqk-only]
# --no-exposure leaves out AZ_PhyExp and Infra_exposure (the program then offers to
# calculate them itself).
# --eqk-only keeps only the earthquake rows of the hazard tables, a hazard without a c3 answer.
set -e
out="$1"
[ -n "$out" ] || { echo "usage: $0 OUT.gdb [--no-exposure | --eqk-only]" >&2; exit 2; }
where=""; [ "$2" = --eqk-only ] && where="hzd_type='eqk'"

dir=$(cd "$(dirname "$0")" && pwd)
rm -rf "$out"

first=1
add() { # add LAYER GEOMETRY_TYPE [WHERE]
    if [ $first = 1 ]; then mode=""; first=0; else mode="-update"; fi
    if [ "$2" = NONE ]; then
        ogr2ogr -f OpenFileGDB $mode "$out" "$dir/$1.csv" -nln "$1" -nlt NONE \
            -oo EMPTY_STRING_AS_NULL=YES
    else
        ogr2ogr -f OpenFileGDB $mode "$out" "$dir/$1.csv" -nln "$1" -nlt "$2" -a_srs EPSG:4326 ${3:+-where "$3"} \
            -oo KEEP_GEOM_COLUMNS=NO -oo EMPTY_STRING_AS_NULL=YES \
            -lco GEOMETRY_NAME=SHAPE -lco CREATE_SHAPE_AREA_AND_LENGTH_FIELDS=YES
    fi
}

add Adm0 MULTIPOLYGON
add Adm1 MULTIPOLYGON
add Adm2 MULTIPOLYGON
add settlement POINT
add activity_zone MULTIPOLYGON
add living_zone MULTIPOLYGON
add Activity_Zone_Info NONE
add Living_Zone_Info NONE
add hazard_zone MULTIPOLYGON "$where"
[ "$2" = --no-exposure ] || add AZ_PhyExp MULTIPOLYGON "$where"
add LZ_Exposure MULTIPOLYGON "$where"
add Infrastructure POINT
[ "$2" = --no-exposure ] || add Infra_exposure POINT

# The coded-value domain safe_haven (1 Yes, 2 No, 3 Unknown), which the Server_Base import
# copies into SafeHaven_Master. GDAL carries a domain over from a GeoPackage field constraint.
gpkg="$out.gpkg"
rm -f "$gpkg"
ogr2ogr -f GPKG "$gpkg" "$dir/Domains.csv" -nln Domains
sqlite3 "$gpkg" "CREATE TABLE gpkg_data_columns (table_name TEXT NOT NULL, column_name TEXT NOT NULL, name TEXT, title TEXT, description TEXT, mime_type TEXT, constraint_name TEXT, CONSTRAINT pk_gdc PRIMARY KEY (table_name, column_name), CONSTRAINT gdc_tn UNIQUE (table_name, name));
CREATE TABLE gpkg_data_column_constraints (constraint_name TEXT NOT NULL, constraint_type TEXT NOT NULL, value TEXT, min NUMERIC, min_is_inclusive BOOLEAN, max NUMERIC, max_is_inclusive BOOLEAN, description TEXT, CONSTRAINT gdcc_ntv UNIQUE (constraint_name, constraint_type, value));
CREATE TABLE IF NOT EXISTS gpkg_extensions (table_name TEXT, column_name TEXT, extension_name TEXT NOT NULL, definition TEXT NOT NULL, scope TEXT NOT NULL, CONSTRAINT ge_tce UNIQUE (table_name, column_name, extension_name));
INSERT INTO gpkg_extensions VALUES ('gpkg_data_columns', NULL, 'gpkg_schema', 'http://www.geopackage.org/spec121/#extension_schema', 'read-write'), ('gpkg_data_column_constraints', NULL, 'gpkg_schema', 'http://www.geopackage.org/spec121/#extension_schema', 'read-write');
INSERT INTO gpkg_data_columns (table_name, column_name, constraint_name) VALUES ('Domains', 'safe_haven', 'safe_haven');
INSERT INTO gpkg_data_column_constraints (constraint_name, constraint_type, value, description) VALUES ('safe_haven', 'enum', '1', 'Yes'), ('safe_haven', 'enum', '2', 'No'), ('safe_haven', 'enum', '3', 'Unknown');"
ogr2ogr -f OpenFileGDB -update "$out" "$gpkg" Domains
rm -f "$gpkg"
