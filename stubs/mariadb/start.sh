#!/usr/bin/env bash
# Local stand-in host: starts Debian's MariaDB on 127.0.0.1:3306 and makes the user the runs connect with
# (backend / backend). The shop, MYOB Classic and log schemas in this folder are loaded by their tests and tries.
set -e
service mariadb start >/dev/null
mysql -uroot -e "CREATE USER IF NOT EXISTS 'backend'@'localhost' IDENTIFIED BY 'backend';
CREATE USER IF NOT EXISTS 'backend'@'127.0.0.1' IDENTIFIED BY 'backend';
GRANT ALL ON *.* TO 'backend'@'localhost'; GRANT ALL ON *.* TO 'backend'@'127.0.0.1'; FLUSH PRIVILEGES;"
