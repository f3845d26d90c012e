#!/bin/sh
# Builds the test file geodatabase from the CSV files beside this script.
# Usage: make_gdb.sh OUT.gdb [--no-exposure]
# --no-exposure leaves out AZ_PhyExp and Infra_exposure (the program then offers to
# calculate them itself).
set -e
out="$1"
[ -n "$out" ] || { echo "usage: $0 OUT.gdb [--no-exposure]" >&2; exit 2; }
dir=$(cd "$(dirname "$0")" && pwd)
rm -rf "$out"

first=1
add() { # add LAYER GEOMETRY_TYPE
    if [ $first = 1 ]; then mode=""; first=0; else mode="-update"; fi
    if [ "$2" = NONE ]; then
        ogr2ogr -f OpenFileGDB $mode "$out" "$dir/$1.csv" -nln "$1" -nlt NONE \
            -oo EMPTY_STRING_AS_NULL=YES
    else
        ogr2ogr -f OpenFileGDB $mode "$out" "$dir/$1.csv" -nln "$1" -nlt "$2" -a_srs EPSG:4326 \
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
add hazard_zone MULTIPOLYGON
[ "$2" = --no-exposure ] || add AZ_PhyExp MULTIPOLYGON
add LZ_Exposure MULTIPOLYGON
add Infrastructure POINT
[ "$2" = --no-exposure ] || add Infra_exposure POINT
