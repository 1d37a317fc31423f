#!/usr/bin/env bash
# Starts MariaDB on this machine (data folder initialised on first use) and loads db/schema.sql and
# db/data.sql into a new database. scripts/stop.sh stops it.
set -euo pipefail
source "$(dirname "$0")/config.sh"
mkdir -p "$RUN_DIR"
sql() { mysql --protocol=socket --socket="$DB_SOCKET" -uroot "$@"; }
if [ ! -d "$DB_DATA/mysql" ]; then
  mysql_install_db --user=root --datadir="$DB_DATA" >"$RUN_DIR/mariadb-install.log" 2>&1
fi
if ! sql -e 'SELECT 1' >/dev/null 2>&1; then
  mariadbd --user=root --datadir="$DB_DATA" --socket="$DB_SOCKET" --port="$DB_PORT" --bind-address=127.0.0.1 \
    --pid-file="$RUN_DIR/mariadb.pid" --log-error="$RUN_DIR/mariadb.log" >/dev/null 2>&1 &
  for _ in $(seq 60); do sql -e 'SELECT 1' >/dev/null 2>&1 && break; sleep 0.5; done
fi
sql <<SQL
DROP DATABASE IF EXISTS \`$DB_NAME\`;
CREATE DATABASE \`$DB_NAME\` CHARACTER SET utf8mb4;
CREATE USER IF NOT EXISTS '$DB_USER'@'127.0.0.1' IDENTIFIED BY '$DB_PASSWORD';
CREATE USER IF NOT EXISTS '$DB_USER'@'localhost' IDENTIFIED BY '$DB_PASSWORD';
GRANT ALL ON \`$DB_NAME\`.* TO '$DB_USER'@'127.0.0.1';
GRANT ALL ON \`$DB_NAME\`.* TO '$DB_USER'@'localhost';
SQL
sql "$DB_NAME" <"$ROOT/db/schema.sql"
sql "$DB_NAME" <"$ROOT/db/data.sql"
