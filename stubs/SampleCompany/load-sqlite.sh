#!/bin/sh
# Stand-in for the vendor's provisioning of a ship: makes the ship's database folder for the
# shipboard configuration ([DB] TYPE=0, PATH=DIR\): ADMAXC_DB.mdb, the blank ship template
# SPICSC_DB_xxx.mdb (frmShipEdit copies it for a new ship) and SPICSC_DB_<SHIP_CODE>.mdb for each
# sample ship, from the templates of 007_SPICS/db/make-templates.sh (SQLite files: the Jet
# stand-in), filled with the sample company (admax.sql, spics.sql; True written as Jet's -1), and
# the mail account file ADMAXC_EmailInf.mdb (Option Settings' mail account) from EmailLib's SQL.
# Existing files in DIR are replaced. Usage: load-sqlite.sh DIR   (needs sqlite3)
set -e
HERE=$(cd "$(dirname "$0")" && pwd)
DIR=${1:?usage: load-sqlite.sh DIR}
TPL=$(mktemp -d)
sh "$HERE/../../007_SPICS/db/make-templates.sh" "$TPL"
mkdir -p "$DIR"
jet() { sed -e 's/\bTRUE\b/-1/g' -e 's/\bFALSE\b/0/g' "$1"; }
cp "$TPL/ADMAXC_DB.mdb" "$DIR/ADMAXC_DB.mdb"
# a running database holds MAIL_TEMPLATE_ID, which the template leaves to the patches (make-templates.sh)
sqlite3 -bail "$DIR/ADMAXC_DB.mdb" "ALTER TABLE SUPPLIER_Master ADD COLUMN MAIL_TEMPLATE_ID INT NULL DEFAULT 0;"
cp "$TPL/SPICSC_DB_xxx.mdb" "$DIR/SPICSC_DB_xxx.mdb"
jet "$HERE/admax.sql" | sqlite3 -bail "$DIR/ADMAXC_DB.mdb"
rm -f "$DIR/ADMAXC_EmailInf.mdb"
sqlite3 -bail "$DIR/ADMAXC_EmailInf.mdb" < "$HERE/../../EmailLib/src/ADMAXC_EmailInf.sql"
for ship in $(sqlite3 "$DIR/ADMAXC_DB.mdb" "SELECT SHIP_ID || ':' || SHIP_CODE FROM M_SHIP WHERE SYSTEM_FLAG2<>0;"); do
    id=${ship%%:*}; code=${ship#*:}
    db="$DIR/SPICSC_DB_$code.mdb"
    cp "$TPL/SPICSC_DB_xxx.mdb" "$db"
    { jet "$HERE/spics.sql"
      for t in PARTS_Master STORES_Master; do echo "DELETE FROM $t WHERE SHIP_ID<>$id;"; done; } | sqlite3 -bail "$db"
done
rm -rf "$TPL"
echo "Ship databases in $DIR: $(cd "$DIR" && ls *.mdb | tr '\n' ' ')"
