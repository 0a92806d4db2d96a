#!/usr/bin/env bash
# Stand-in for the RMM host's database server. Starts MariaDB with mariadb.cnf when it is not running
# (or runs without those settings), then creates database `labtech` when missing (always with --reset):
# schema.sql first, then every other *.sql here in name order. Safe to run again and from several shells.
# Accounts: user `labtech`, password `labtech` (TCP 127.0.0.1:3306 or socket /run/mysqld/mysqld.sock),
# all rights on labtech.* (and on labtech_test.*, which tests build from these files); root through the socket.
set -euo pipefail
cd "$(dirname "$0")"
S=; [ "$(id -u)" = 0 ] || S=sudo
sql() { $S mariadb -uroot "$@"; }
ok() { [ "$(sql -N -e 'SELECT @@lower_case_table_names' 2>/dev/null)" = 1 ]; }
exec 9>/tmp/labtech-db.lock; flock 9
if ! ok; then
  sql -e SHUTDOWN 2>/dev/null && while sql -e 'SELECT 1' >/dev/null 2>&1; do sleep 1; done
  $S install -d -o mysql -g mysql /run/mysqld
  [ -d /var/lib/mysql/mysql ] || $S mariadb-install-db --user=mysql >/dev/null
  $S setsid mysqld_safe --defaults-extra-file="$PWD/mariadb.cnf" >/dev/null 2>&1 </dev/null 9>&- &
  for _ in $(seq 60); do ok && break; sleep 1; done
  ok || { echo "MariaDB did not start with $PWD/mariadb.cnf" >&2; exit 1; }
fi
if [ "${1:-}" = --reset ] || [ -z "$(sql -N -e "SHOW DATABASES LIKE 'labtech'")" ]; then
  sql -e 'DROP DATABASE IF EXISTS labtech; CREATE DATABASE labtech'
  for f in schema.sql $(ls *.sql | grep -vx schema.sql); do
    sql labtech < "$f" || { sql -e 'DROP DATABASE labtech'; echo "loading $f failed" >&2; exit 1; }
  done
fi
for h in localhost 127.0.0.1; do
  sql -e "CREATE USER IF NOT EXISTS 'labtech'@'$h' IDENTIFIED BY 'labtech'; GRANT ALL ON labtech.* TO 'labtech'@'$h'; GRANT ALL ON labtech_test.* TO 'labtech'@'$h'"
done
