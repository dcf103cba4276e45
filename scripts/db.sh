#!/bin/bash
# Starts the project's own MariaDB (data folder run/db, 127.0.0.1:33061, database samm, user samm).
# On first start it creates the data folder and loads db/*.sql in name order.
# SAMM_DB_NAME names another database on the same server (default samm).
# `bash scripts/db.sh reset` drops the database and loads db/*.sql again; `bash scripts/db.sh stop` stops it.
set -e
ROOT="$(cd "$(dirname "$0")/.." && pwd)"
RUN="$ROOT/run"; DATA="$RUN/db"; SOCK="$RUN/mariadb.sock"; PORT=33061; DB=${SAMM_DB_NAME:-samm}
mkdir -p "$RUN"
cli() { mariadb --socket="$SOCK" -uroot "$@"; }
if [ "$1" = "stop" ]; then
  [ -f "$RUN/mariadb.pid" ] && kill "$(cat "$RUN/mariadb.pid")" 2>/dev/null || true
  exit 0
fi
NEW=0
if [ ! -d "$DATA/mysql" ]; then
  mariadb-install-db --no-defaults --datadir="$DATA" --auth-root-authentication-method=normal \
    --lower-case-table-names=1 --user="$(id -un)" >"$RUN/mariadb-install.log" 2>&1
  NEW=1
fi
if ! cli -e "select 1" >/dev/null 2>&1; then
  mariadbd --no-defaults --datadir="$DATA" --socket="$SOCK" --port=$PORT --bind-address=127.0.0.1 \
    --pid-file="$RUN/mariadb.pid" --lower-case-table-names=1 --character-set-server=utf8mb4 \
    --collation-server=utf8mb4_general_ci --user="$(id -un)" >"$RUN/mariadb.log" 2>&1 &
  for i in $(seq 1 60); do cli -e "select 1" >/dev/null 2>&1 && break; sleep 0.5; done
fi
load() {
  cli -e "DROP DATABASE IF EXISTS $DB; CREATE DATABASE $DB CHARACTER SET utf8mb4 COLLATE utf8mb4_general_ci;
    CREATE USER IF NOT EXISTS 'samm'@'127.0.0.1' IDENTIFIED BY 'samm'; CREATE USER IF NOT EXISTS 'samm'@'localhost' IDENTIFIED BY 'samm';
    GRANT ALL ON $DB.* TO 'samm'@'127.0.0.1'; GRANT ALL ON $DB.* TO 'samm'@'localhost'; GRANT SELECT ON mysql.* TO 'samm'@'127.0.0.1';"
  for f in "$ROOT"/db/*.sql; do
    [ -e "$f" ] || continue
    cli "$DB" < "$f" || { echo "db: failed loading $f" >&2; exit 1; }
  done
}
if [ "$NEW" = 1 ] || [ "$1" = "reset" ] || ! cli -e "use $DB" >/dev/null 2>&1; then load; fi
echo "MariaDB on 127.0.0.1:$PORT (database $DB)"
