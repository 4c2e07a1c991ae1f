#!/bin/sh
# Makes the template databases that the programs copy (Template\ADMAXC_DB.mdb and
# Template\SPICSC_DB_xxx.mdb) from admax_db.sql and spics_db.sql. On this system a .mdb file is
# an SQLite file (the Jet stand-in, stubs/Jet), so the MariaDB-only bits are stripped:
# "INT NOT NULL AUTO_INCREMENT PRIMARY KEY" -> "INTEGER PRIMARY KEY AUTOINCREMENT", ") CHARSET=cp932;" -> ");".
# Column types stay as written (VARCHAR(n), INT, DOUBLE, DATETIME, BIT, TEXT); Jet-style types
# (TEXT(n), COUNTER, YESNO, MEMO, LONG) only come from the code's own patches, which the
# stand-in translates. Usage: make-templates.sh OUTDIR   (needs sqlite3: apt-get install sqlite3)
set -e
HERE=$(cd "$(dirname "$0")" && pwd)
OUT=${1:?usage: make-templates.sh OUTDIR}
mkdir -p "$OUT"
tosqlite() {
    sed -e 's/INT NOT NULL AUTO_INCREMENT PRIMARY KEY/INTEGER PRIMARY KEY AUTOINCREMENT/' \
        -e 's/) CHARSET=cp932;/);/' "$1"
}
for pair in "admax_db.sql:ADMAXC_DB.mdb" "spics_db.sql:SPICSC_DB_xxx.mdb"; do
    src=${pair%%:*}; dst=$OUT/${pair#*:}
    rm -f "$dst"
    tosqlite "$HERE/$src" | sqlite3 -bail "$dst"
done
# SUPPLIER_Master.MAIL_TEMPLATE_ID is left to the patches, as the code's patches expect of the template:
# 002's AlterTableADMAXCDB (backup) rebuilds the table and adds it where it was missing, 007's start adds it
sqlite3 -bail "$OUT/ADMAXC_DB.mdb" "ALTER TABLE SUPPLIER_Master DROP COLUMN MAIL_TEMPLATE_ID;"
