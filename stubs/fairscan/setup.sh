#!/usr/bin/env bash
# Stand-in for Fairscan's Access file: a SQLite file reached through a unixODBC driver entry under the Access
# driver's name, "Microsoft Access Driver (*.mdb)", whose library (access_odbc.c, built here) hands on to Debian's
# SQLite ODBC driver (libsqliteodbc). Makes /var/lib/backend/fairscan.mdb from fairscan.sql when it is missing;
# a run points the Fairscan setting mdb_file at it. Safe to run again.
set -e
here="$(cd "$(dirname "$0")" && pwd)"
need=""
for p in libsqliteodbc sqlite3 gcc; do dpkg -s "$p" >/dev/null 2>&1 || need="$need $p"; done
if [ -n "$need" ]; then apt-get update -qq && apt-get install -y -qq $need >/dev/null; fi
sqlite_odbc="$(dpkg -L libsqliteodbc | grep '/libsqlite3odbc\.so$')"
lib=/usr/local/lib/odbc/libaccess-standin.so
if [ ! "$lib" -nt "$here/access_odbc.c" ]; then
  mkdir -p "$(dirname "$lib")"
  gcc -shared -fPIC -O2 -o "$lib" "$here/access_odbc.c" -DSQLITE_ODBC="\"$sqlite_odbc\"" \
    -Wl,--no-as-needed "$sqlite_odbc" -Wl,-rpath,"$(dirname "$sqlite_odbc")" -ldl
fi
name="Microsoft Access Driver (*.mdb)"
if ! odbcinst -q -d -n "$name" >/dev/null 2>&1; then
  printf '[%s]\nDescription=Fairscan stand-in: SQLite ODBC behind the Access driver name\nDriver=%s\n' "$name" "$lib" \
    | odbcinst -i -d -r >/dev/null
fi
mkdir -p /var/lib/backend
if [ ! -f /var/lib/backend/fairscan.mdb ]; then sqlite3 /var/lib/backend/fairscan.mdb < "$here/fairscan.sql"; fi
