#!/usr/bin/env bash
# Stand-in for MYOB AccountRight 19 (Classic)'s ODBC driver: a unixODBC driver entry "MYOB ODBC" (/etc/odbcinst.ini)
# whose library (myob_odbc.c, built here) hands on to Debian's MariaDB ODBC driver (odbc-mariadb), taking the
# SELECT TOP n and [bracketed names] that MYOB's driver reads. The company file is the MariaDB database MYOB on this
# machine (stubs/mariadb/myob.sql, loaded by stubs/mariadb/start.sh, which calls this script). A run points the MYOB
# settings at it: driver "MYOB ODBC", data file "MYOB", user backend, password backend. Safe to run again.
set -e
here="$(cd "$(dirname "$0")" && pwd)"
need=""
for p in odbc-mariadb gcc; do dpkg -s "$p" >/dev/null 2>&1 || need="$need $p"; done
if [ -n "$need" ]; then apt-get update -qq && apt-get install -y -qq $need >/dev/null; fi
maodbc="$(dpkg -L odbc-mariadb | grep '/libmaodbc\.so$' | head -1)"
lib=/usr/local/lib/odbc/libmyob-standin.so
if [ ! "$lib" -nt "$here/myob_odbc.c" ]; then
  mkdir -p "$(dirname "$lib")"
  gcc -shared -fPIC -O2 -o "$lib" "$here/myob_odbc.c" -DMARIADB_ODBC="\"$maodbc\"" \
    -Wl,--no-as-needed "$maodbc" -Wl,-rpath,"$(dirname "$maodbc")" -ldl
fi
name="MYOB ODBC"
if [ "$(odbcinst -q -d -n "$name" 2>/dev/null | grep '^Driver=')" != "Driver=$lib" ]; then
  odbcinst -u -d -n "$name" >/dev/null 2>&1 || true
  printf '[%s]\nDescription=MYOB AccountRight 19 stand-in: MariaDB ODBC over the database MYOB\nDriver=%s\n' "$name" "$lib" \
    | odbcinst -i -d -r >/dev/null
fi
