#!/bin/sh
# Stand-in for the vendor's provisioning of a customer: loads the sample company (admax.sql,
# spics.sql) into admax_db/spics_db once, and registers the HQS account that frmSplash looks up
# (M_ACCOUNT.ACCOUNT_NAME = Environment.UserName of the user who runs SPICS) on every run.
# Account: $SPICS_ACCOUNT, else the user behind sudo, else the user running this script.
# Called by 007_SPICS/db/setup-mariadb.sh (as root: uses the server's root socket login).
set -e
HERE=$(cd "$(dirname "$0")" && pwd)
ACCOUNT=${SPICS_ACCOUNT:-${SUDO_USER:-$(id -un)}}
if [ "$(mariadb -N admax_db -e "SELECT COUNT(*) FROM M_COMPANY WHERE COMPANY_CODE='SMPL';")" = "0" ]; then
    mariadb admax_db < "$HERE/admax.sql"
    mariadb spics_db < "$HERE/spics.sql"
fi
ACC=$(printf '%s' "$ACCOUNT" | sed "s/'/''/g")
mariadb admax_db -e "REPLACE INTO M_ACCOUNT (ACCOUNT_NAME, COMPANY_CODE) VALUES ('$ACC', 'SMPL');"
echo "Sample company SMPL in admax_db/spics_db; HQS account: $ACCOUNT"
