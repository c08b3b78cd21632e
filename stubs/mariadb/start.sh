#!/usr/bin/env bash
# Local stand-in hosts: starts Debian's MariaDB on 127.0.0.1:3306, makes the user the runs connect with
# (backend / backend) and loads the databases from the schema files beside this script:
#   virtuemart (VirtueMart 2/3, prefix jos_), virtuemart_netsuite (the same as a NetSuite profile pairs it),
#   opencart (oc_), oscommerce (no prefix), zencart (zen_),
#   MYOB (MYOB AccountRight 19 as its ODBC driver shows it) and valralia_log (the run log, also in each shop).
# Then it sets up the ODBC stand-ins for MYOB Classic and Fairscan. Safe to run again: nothing is dropped.
set -e
here="$(cd "$(dirname "$0")" && pwd)"
# Table names are case-insensitive, as on the Windows hosts and in MYOB's driver (the code writes MYOB.X and
# Myob.X); non-strict mode, as the shops' hosts run it (the table classes write '' into numeric columns).
conf=/etc/mysql/mariadb.conf.d/60-backend.cnf
want="[mysqld]
lower_case_table_names = 1
sql_mode = NO_ENGINE_SUBSTITUTION"
if [ "$(cat "$conf" 2>/dev/null)" != "$want" ]; then printf '%s\n' "$want" > "$conf"; fi
service mariadb start >/dev/null
if [ "$(mysql -uroot -Nse 'SELECT @@lower_case_table_names')" != 1 ]; then service mariadb restart >/dev/null; fi
mysql -uroot -e "CREATE USER IF NOT EXISTS 'backend'@'localhost' IDENTIFIED BY 'backend';
CREATE USER IF NOT EXISTS 'backend'@'127.0.0.1' IDENTIFIED BY 'backend';
GRANT ALL ON *.* TO 'backend'@'localhost'; GRANT ALL ON *.* TO 'backend'@'127.0.0.1'; FLUSH PRIVILEGES;"
load() {
  local db=$1; shift
  mysql -uroot -e "CREATE DATABASE IF NOT EXISTS \`$db\`"
  for f in "$@"; do mysql -uroot "$db" < "$here/$f"; done
}
load virtuemart virtuemart.sql log.sql
load virtuemart_netsuite virtuemart.sql virtuemart_netsuite.sql log.sql
load opencart opencart.sql log.sql
load oscommerce oscommerce.sql log.sql
load zencart zencart.sql log.sql
load valralia_log log.sql
load MYOB myob.sql
bash "$here/../myob-odbc/setup.sh"
bash "$here/../fairscan/setup.sh"
