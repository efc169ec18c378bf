#!/bin/bash
# Stand-in for the Oracle server: a MariaDB server of its own on 127.0.0.1:3307 (sql_mode
# 'ORACLE,STRICT_ALL_TABLES', utf8mb4), data folder .db in the repository root (git-ignored).
#   stubs/db/start.sh          start the server when not running; load the database when missing
#   stubs/db/start.sh fresh    the same, then drop and reload database H0322MH (schema + sample rows)
#   stubs/db/start.sh stop     stop the server
set -e
ROOT=$(cd "$(dirname "$0")/../.." && pwd)
DATA=$ROOT/.db
SOCK=$DATA/mysqld.sock
PORT=${DB_PORT:-3307}
export PATH=$PATH:/usr/sbin:/sbin

# root client over the server's own socket
sql() { mariadb --no-defaults --socket="$SOCK" -uroot --default-character-set=utf8mb4 "$@"; }
alive() { mariadb-admin --no-defaults --socket="$SOCK" -uroot ping >/dev/null 2>&1; }

if [ "$1" = stop ]; then
    if alive; then
        mariadb-admin --no-defaults --socket="$SOCK" -uroot shutdown
        echo "database stopped"
    fi
    exit 0
fi

# MariaDB from Debian when missing
if ! command -v mariadbd >/dev/null && ! command -v mysqld >/dev/null; then
    export DEBIAN_FRONTEND=noninteractive
    apt-get install -y mariadb-server || { apt-get update && apt-get install -y mariadb-server; }
fi
SERVER=$(command -v mariadbd || command -v mysqld)
INSTALL=$(command -v mariadb-install-db || command -v mysql_install_db)

if ! alive; then
    mkdir -p "$DATA"
    if [ ! -d "$DATA/mysql" ]; then
        "$INSTALL" --no-defaults --user="$(id -un)" --datadir="$DATA" \
            --auth-root-authentication-method=normal --skip-test-db >"$DATA/install.log" 2>&1 \
            || { cat "$DATA/install.log"; exit 1; }
    fi
    setsid "$SERVER" --no-defaults --user="$(id -un)" --datadir="$DATA" --socket="$SOCK" \
        --pid-file="$DATA/mysqld.pid" --log-error="$DATA/error.log" \
        --port=$PORT --bind-address=127.0.0.1 \
        --sql-mode='ORACLE,STRICT_ALL_TABLES' \
        --character-set-server=utf8mb4 --collation-server=utf8mb4_general_ci \
        </dev/null >/dev/null 2>&1 &
    for i in $(seq 1 60); do
        alive && break
        if ! kill -0 $! 2>/dev/null; then tail -20 "$DATA/error.log"; exit 1; fi
        sleep 1
    done
    alive || { tail -20 "$DATA/error.log"; echo "database did not start" >&2; exit 1; }
fi

# database H0322MH and its user; reloaded with "fresh" or when missing
if [ "$1" = fresh ] || [ -z "$(sql -N -e "SHOW DATABASES LIKE 'H0322MH'")" ]; then
    sql <<'EOF'
DROP DATABASE IF EXISTS H0322MH;
CREATE DATABASE H0322MH CHARACTER SET utf8mb4;
CREATE USER IF NOT EXISTS 'h0322mh'@'127.0.0.1' IDENTIFIED BY 'h0322mh';
CREATE USER IF NOT EXISTS 'h0322mh'@'localhost' IDENTIFIED BY 'h0322mh';
GRANT ALL PRIVILEGES ON H0322MH.* TO 'h0322mh'@'127.0.0.1';
GRANT ALL PRIVILEGES ON H0322MH.* TO 'h0322mh'@'localhost';
EOF
    sql H0322MH <"$ROOT/db/schema.sql"
    sql H0322MH <"$ROOT/stubs/db/sample.sql"
    echo "database H0322MH loaded"
fi
echo "database running on 127.0.0.1:$PORT"
