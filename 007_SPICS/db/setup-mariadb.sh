#!/bin/sh
# Sets up the SPICS databases on MariaDB (Debian's mariadb-server) on 127.0.0.1:3306:
# installs and starts the server if needed (no systemd), creates admax_db and spics_db from
# admax_db.sql / spics_db.sql, the user the programs log in with (SPICSC.ini [DB] USERID/PWD),
# and loads the sample company (stubs/SampleCompany). Safe to run again: nothing is dropped.
# Run as root (apt-get, service start). Env: SPICS_DB_USER, SPICS_DB_PASS, SPICS_ACCOUNT
# (HQS account to register, default: the user who runs this script via sudo, else $USER).
set -e
HERE=$(cd "$(dirname "$0")" && pwd)
ROOT=$(cd "$HERE/../.." && pwd)
DBUSER=${SPICS_DB_USER:-spics}
DBPASS=${SPICS_DB_PASS:-spicsdb}

if ! command -v mysqld >/dev/null 2>&1 && [ ! -x /usr/sbin/mysqld ]; then
    apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq mariadb-server mariadb-client
fi

# The code names its tables in mixed case (PARTS_Master, Parts_Master, parts_master, M_Person),
# as on Windows: table names are kept case-insensitive. sql_mode is MySQL 5's lenient default,
# which the code's SQL was written against ('' into dates and numbers, no strict checks).
CNF=/etc/mysql/mariadb.conf.d/60-spics.cnf
if [ ! -f "$CNF" ]; then
    mkdir -p /etc/mysql/mariadb.conf.d
    printf '[mysqld]\nbind-address = 127.0.0.1\nport = 3306\nlower_case_table_names = 1\nsql_mode = NO_ENGINE_SUBSTITUTION\n' > "$CNF"
    if mariadb-admin ping >/dev/null 2>&1; then
        mariadb-admin shutdown
        sleep 2
    fi
fi

if ! mariadb-admin ping >/dev/null 2>&1; then
    mkdir -p /run/mysqld && chown mysql:mysql /run/mysqld
    service mariadb start >/dev/null 2>&1 || (mysqld_safe --bind-address=127.0.0.1 --port=3306 >/dev/null 2>&1 &)
    i=0
    until mariadb-admin ping >/dev/null 2>&1; do
        i=$((i+1)); [ $i -gt 60 ] && { echo "MariaDB did not start" >&2; exit 1; }
        sleep 1
    done
fi

mariadb <<SQL
CREATE DATABASE IF NOT EXISTS admax_db CHARACTER SET cp932;
CREATE DATABASE IF NOT EXISTS spics_db CHARACTER SET cp932;
CREATE USER IF NOT EXISTS '$DBUSER'@'localhost' IDENTIFIED BY '$DBPASS';
CREATE USER IF NOT EXISTS '$DBUSER'@'127.0.0.1' IDENTIFIED BY '$DBPASS';
GRANT ALL PRIVILEGES ON admax_db.* TO '$DBUSER'@'localhost';
GRANT ALL PRIVILEGES ON spics_db.* TO '$DBUSER'@'localhost';
GRANT ALL PRIVILEGES ON admax_db.* TO '$DBUSER'@'127.0.0.1';
GRANT ALL PRIVILEGES ON spics_db.* TO '$DBUSER'@'127.0.0.1';
FLUSH PRIVILEGES;
SQL
mariadb admax_db < "$HERE/admax_db.sql"
mariadb spics_db < "$HERE/spics_db.sql"

# Folders named in HQS/SPICSC.ini ([DB] PATH for images/attachments, SENDRECV, [PATH] BACKUP).
mkdir -p /var/lib/spics/HQS /var/lib/spics/SENDRECV /var/lib/spics/Backup
[ -n "$SUDO_USER" ] && chown -R "$SUDO_USER" /var/lib/spics

if [ -f "$ROOT/stubs/SampleCompany/load-mariadb.sh" ]; then
    sh "$ROOT/stubs/SampleCompany/load-mariadb.sh"
fi
echo "MariaDB ready on 127.0.0.1:3306: admax_db, spics_db, user $DBUSER"
