#!/usr/bin/env bash
# Recipe of J2003101.RAP, the test RAP file: a GRIB2 file with 24 hourly messages, valid
# 2003-01-01 01:00 .. 2003-01-02 00:00, 4 rows (35.2N southwards, 1/120 degree) by 5 columns
# (139.0E eastwards, 1/80 degree). Rain of slice h at row r, column c: 0.5*(h+1)*((r+c+1) mod 3);
# the cell of row 3, column 4 is missing. Needs ecCodes' tools (libeccodes-tools).
set -eu
out=${1:-$(dirname "$0")/J2003101.RAP}
rules=$(mktemp)
for h in $(seq 0 23); do
  t=$((h + 1)); d=20030101
  [ $t -eq 24 ] && { t=0; d=20030102; }
  vals=""
  for r in 0 1 2 3; do for c in 0 1 2 3 4; do
    if [ $r -eq 3 ] && [ $c -eq 4 ]; then v=9999; else v=$(echo "$h $r $c" | awk '{printf "%.1f", 0.5*($1+1)*(($2+$3+1)%3)}'); fi
    vals="$vals${vals:+,}$v"
  done; done
  cat >> "$rules" <<RULE
set dataDate=$d; set dataTime=$(printf %02d00 $t); set step=0;
set values={$vals};
write "$out";
RULE
done
head=$(mktemp)
grib_set -s Ni=5,Nj=4,latitudeOfFirstGridPointInDegrees=35.2,longitudeOfFirstGridPointInDegrees=139,latitudeOfLastGridPointInDegrees=35.175001,longitudeOfLastGridPointInDegrees=139.05,iDirectionIncrementInDegrees=0.0125,jDirectionIncrementInDegrees=0.008333,jScansPositively=0,bitmapPresent=1,missingValue=9999 \
  /usr/share/eccodes/samples/regular_ll_sfc_grib2.tmpl "$head"
rm -f "$out"
grib_filter "$rules" "$head"
rm -f "$rules" "$head"
