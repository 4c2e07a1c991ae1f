#!/bin/sh
# Lays out the installation media that the launcher expects, from the built parts (dotnet build
# -c $CONFIGURATION, default Release, of 001_LauncherSPICS, 003_DBConvSPICS, 007_SPICS and
# stubs/Setup): the launcher, SPICSC.ini, DBConvSPICS, EN\ and JP\Setup.exe (this stand-in),
# Program\ (the built SPICS that Setup installs), Template\ (007_SPICS/db/make-templates.sh),
# Database\ (the sample company of stubs/SampleCompany/load-sqlite.sh) and DBConvINST.ini (its
# company code, which DBConvSPICS's Convert registers). Usage: make-media.sh OUTDIR [DALTETEC|HQS]
set -e
ROOT=$(cd "$(dirname "$0")/../.." && pwd)
OUT=${1:?usage: make-media.sh OUTDIR [DALTETEC|HQS]}
MODE=${2:-DALTETEC}
C=${CONFIGURATION:-Release}
mkdir -p "$OUT/EN" "$OUT/JP" "$OUT/Program"
cp -r "$ROOT/001_LauncherSPICS/src/bin/$C/." "$OUT/"
cp -r "$ROOT/003_DBConvSPICS/src/bin/$C/." "$OUT/"
cp -r "$ROOT/stubs/Setup/bin/$C/." "$OUT/EN/"
cp -r "$ROOT/stubs/Setup/bin/$C/." "$OUT/JP/"
cp -r "$ROOT/007_SPICS/src/bin/$C/." "$OUT/Program/"
cp "$ROOT/007_SPICS/db/$MODE/SPICSC.ini" "$OUT/SPICSC.ini"
sh "$ROOT/007_SPICS/db/make-templates.sh" "$OUT/Template"
sh "$ROOT/stubs/SampleCompany/load-sqlite.sh" "$OUT/Database" >/dev/null
printf '[COMPANY]\r\nCODE=%s\r\n' "$(sqlite3 "$OUT/Database/ADMAXC_DB.mdb" 'SELECT COMPANY_CODE FROM M_COMPANY LIMIT 1;')" > "$OUT/DBConvINST.ini"
echo "Media in $OUT: start with  cd $OUT && MONO_IOMAP=all mono Launcher_SPICS.exe"
