#!/usr/bin/env bash
# Stand-in for SQL Server: installs (if missing) and starts MariaDB without systemd on 127.0.0.1,
# with user elberen/elberen, and loads the ERP's database stand-in (stubs/erp.sql) into a database
# that does not exist yet. Usage: stubs/mariadb.sh [database] [--fresh]   (--fresh drops it first)
set -e
cd "$(dirname "$0")/.."
RUN=$PWD/.run
PORT=${ELBEREN_DB_PORT:-3306}
if ! command -v mariadbd >/dev/null; then
  apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq mariadb-server >/dev/null
fi
mkdir -p "$RUN"
SQL="mariadb --socket=$RUN/mysqld.sock -uroot"
if ! mariadb-admin --socket="$RUN/mysqld.sock" ping >/dev/null 2>&1; then
  [ -d "$RUN/mysql/mysql" ] || mariadb-install-db --user=root --datadir="$RUN/mysql" \
      --auth-root-authentication-method=normal --skip-test-db >/dev/null 2>&1
  mariadbd --no-defaults --user=root --datadir="$RUN/mysql" --socket="$RUN/mysqld.sock" --port="$PORT" \
      --bind-address=127.0.0.1 --pid-file="$RUN/mysqld.pid" --log-error="$RUN/mysqld.err" \
      --character-set-server=utf8mb4 --collation-server=utf8mb4_general_ci >/dev/null 2>&1 &
  for i in $(seq 60); do mariadb-admin --socket="$RUN/mysqld.sock" ping >/dev/null 2>&1 && break; sleep 0.5; done
  $SQL -e "CREATE USER IF NOT EXISTS 'elberen'@'%' IDENTIFIED BY 'elberen'; GRANT ALL ON *.* TO 'elberen'@'%';"
fi
DB=${1:-ELBEREN}
[ "$2" = "--fresh" ] && $SQL -e "DROP DATABASE IF EXISTS \`$DB\`"
if [ -z "$($SQL -N -e "SHOW DATABASES LIKE '$DB'")" ]; then
  $SQL -e "CREATE DATABASE \`$DB\`"
  $SQL "$DB" < stubs/erp.sql
fi
