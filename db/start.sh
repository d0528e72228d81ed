#!/usr/bin/env bash
# Starts the suite's database: a private MariaDB (data under ../.data/mariadb, not in git) on 127.0.0.1,
# port FENIX_DB_PORT (default 3307), with the database "fenix" and the user fenix/fenix, then loads every
# db/*.sql in order. Re-running is fine: a running server is kept, the .sql files create only what is missing.
# Stop: mariadb-admin --socket=.data/mariadb/mariadb.sock -uroot shutdown
set -euo pipefail
here="$(cd "$(dirname "$0")" && pwd)"
port="${FENIX_DB_PORT:-3307}"
data="$here/../.data/mariadb"
mkdir -p "$data"
data="$(cd "$data" && pwd)"
sock="$data/mariadb.sock"
if [ ! -d "$data/db/mysql" ]; then
    mariadb-install-db --no-defaults --datadir="$data/db" --user=root --skip-test-db \
        --lower-case-table-names=1 >"$data/install.log" 2>&1
fi
if ! mariadb-admin --no-defaults --socket="$sock" -uroot ping >/dev/null 2>&1; then
    nohup mariadbd --no-defaults --datadir="$data/db" --socket="$sock" --pid-file="$data/mariadbd.pid" \
        --port="$port" --bind-address=127.0.0.1 --skip-name-resolve --user=root --lower-case-table-names=1 \
        --character-set-server=utf8mb4 --collation-server=utf8mb4_czech_ci --skip-character-set-client-handshake \
        --sql-mode=STRICT_TRANS_TABLES,NO_BACKSLASH_ESCAPES,NO_ENGINE_SUBSTITUTION \
        >"$data/mariadbd.log" 2>&1 </dev/null &
    for _ in $(seq 1 60); do
        mariadb-admin --no-defaults --socket="$sock" -uroot ping >/dev/null 2>&1 && break
        sleep 1
    done
    mariadb-admin --no-defaults --socket="$sock" -uroot ping >/dev/null 2>&1 || { tail -20 "$data/mariadbd.log"; exit 1; }
fi
sql() { mariadb --no-defaults --socket="$sock" -uroot "$@"; }
sql -e "CREATE DATABASE IF NOT EXISTS fenix;
        CREATE USER IF NOT EXISTS 'fenix'@'%' IDENTIFIED BY 'fenix';
        GRANT ALL PRIVILEGES ON *.* TO 'fenix'@'%';"
for f in "$here"/*.sql; do
    [ -e "$f" ] && sql fenix <"$f"
done
echo "MariaDB ready on 127.0.0.1:$port"
