#!/usr/bin/env bash
# Stand-in for MYOB AccountRight 19 (Classic)'s ODBC driver: a unixODBC driver entry "MYOB ODBC" (/etc/odbcinst.ini)
# that hands on to Debian's MariaDB ODBC driver (odbc-mariadb). The company file is the MariaDB database MYOB on this
# machine (stubs/mariadb/myob.sql, loaded by stubs/mariadb/start.sh, which calls this script). A run points the MYOB
# settings at it: driver "MYOB ODBC", data file "MYOB", user backend, password backend. Safe to run again.
set -e
name="MYOB ODBC"
if ! odbcinst -q -d -n "$name" >/dev/null 2>&1; then
  printf '[%s]\nDescription=MYOB AccountRight 19 stand-in: MariaDB ODBC over the database MYOB\nDriver=libmaodbc.so\n' "$name" \
    | odbcinst -i -d -r >/dev/null
fi
