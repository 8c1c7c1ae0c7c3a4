#!/usr/bin/env bash
# Creates the Control Center database on this machine: MariaDB (standing in for MySQL) with
# lower_case_table_names=1 and an empty sql_mode, the database `evvalin`, the schema and stored
# routines of database/*.sql, and the account the program signs in with (admin / admin).
set -euo pipefail
here="$(cd "$(dirname "$0")" && pwd)"
conf=/etc/mysql/mariadb.conf.d/99-mirevia.cnf
if [ ! -f "$conf" ]; then
  # a server started before these settings (apt starts one) must restart to take them
  if mariadb-admin ping >/dev/null 2>&1; then
    mariadb-admin shutdown || true
    for _ in $(seq 1 30); do mariadb-admin ping >/dev/null 2>&1 || break; sleep 1; done
  fi
  cat > "$conf" <<'CNF'
[mysqld]
lower_case_table_names = 1
sql_mode = ''
bind-address = 127.0.0.1
port = 3306
log_bin_trust_function_creators = 1
CNF
fi
if ! mariadb-admin ping >/dev/null 2>&1; then
  if command -v service >/dev/null 2>&1 && service mariadb start >/dev/null 2>&1; then :; else
    mkdir -p /run/mysqld && chown mysql:mysql /run/mysqld
    (mysqld_safe >/dev/null 2>&1 &)
  fi
  for _ in $(seq 1 60); do mariadb-admin ping >/dev/null 2>&1 && break; sleep 1; done
fi
mariadb-admin ping
mariadb -e "DROP DATABASE IF EXISTS evvalin; CREATE DATABASE evvalin CHARACTER SET utf8;"
for f in "$here"/[0-9]*.sql; do
  mariadb evvalin < "$f"
done
mariadb -e "CREATE USER IF NOT EXISTS 'admin'@'localhost' IDENTIFIED BY 'admin';
CREATE USER IF NOT EXISTS 'admin'@'127.0.0.1' IDENTIFIED BY 'admin';
GRANT ALL PRIVILEGES ON *.* TO 'admin'@'localhost' WITH GRANT OPTION;
GRANT ALL PRIVILEGES ON *.* TO 'admin'@'127.0.0.1' WITH GRANT OPTION;
FLUSH PRIVILEGES;"
echo "database evvalin ready on 127.0.0.1:3306 (user admin, password admin)"
