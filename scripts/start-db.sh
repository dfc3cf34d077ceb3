#!/bin/bash
# Starts the project's database: MariaDB on 127.0.0.1:3306 (socket /tmp/zenmerel-db/mariadb.sock),
# a fresh database "zenmerel" loaded from db/*.sql in file-name order, the SQL login sa, and the
# SQL Server stand-in (stubs/SqlServer) on 127.0.0.1:1433. Re-running restarts both cleanly.
# Connection string: Data Source=127.0.0.1;Initial Catalog=zenmerel;User ID=sa;Password=Zen_Sa_2026
set -e
cd "$(dirname "$0")/.."
DATA=${ZENMEREL_DB_DATA:-/var/lib/zenmerel-mariadb}
RUN=/tmp/zenmerel-db
SOCK=$RUN/mariadb.sock
SA_PASSWORD=Zen_Sa_2026
TDS_PORT=${SQLSERVER_PORT:-1433}
command -v mariadbd >/dev/null || { apt-get update -qq && apt-get install -y -qq mariadb-server >/dev/null; }
bash scripts/stop-db.sh
mkdir -p "$RUN"
OPTS="--user=root --datadir=$DATA --lower-case-table-names=1 --character-set-server=utf8mb4 --collation-server=utf8mb4_general_ci"
[ -d "$DATA/mysql" ] || mariadb-install-db $OPTS --auth-root-authentication-method=socket --skip-test-db >"$RUN/install.log" 2>&1
mariadbd $OPTS --socket="$SOCK" --port=3306 --bind-address=127.0.0.1 --pid-file="$RUN/mariadb.pid" \
  --log-error="$RUN/mariadb.log" --skip-log-bin --log-bin-trust-function-creators=1 --max-allowed-packet=256M >>"$RUN/mariadb.log" 2>&1 &
for i in $(seq 60); do mariadb -S "$SOCK" -e 'SELECT 1' >/dev/null 2>&1 && break; sleep 0.5; done
mariadb -S "$SOCK" <<SQL
DROP DATABASE IF EXISTS zenmerel;
CREATE DATABASE zenmerel CHARACTER SET utf8mb4 COLLATE utf8mb4_general_ci;
CREATE USER IF NOT EXISTS 'sa'@'localhost' IDENTIFIED BY '$SA_PASSWORD';
CREATE USER IF NOT EXISTS 'sa'@'127.0.0.1' IDENTIFIED BY '$SA_PASSWORD';
GRANT ALL PRIVILEGES ON *.* TO 'sa'@'localhost' WITH GRANT OPTION;
GRANT ALL PRIVILEGES ON *.* TO 'sa'@'127.0.0.1' WITH GRANT OPTION;
SQL
for f in db/*.sql; do
  [ -e "$f" ] || continue
  mariadb -S "$SOCK" zenmerel <"$f" || { echo "start-db: loading $f failed" >&2; exit 1; }
done
dotnet build stubs/SqlServer/SqlServer.vbproj -c Release -clp:ErrorsOnly -nodeReuse:false -v q >"$RUN/build.log" 2>&1 \
  || { cat "$RUN/build.log" >&2; exit 1; }
(exec 3<>/dev/tcp/127.0.0.1/$TDS_PORT) 2>/dev/null && { echo "start-db: port $TDS_PORT is taken by another program" >&2; exit 1; }
MARIADB_SOCKET=$SOCK nohup dotnet stubs/SqlServer/bin/Release/SqlServer.dll "$TDS_PORT" >"$RUN/sqlserver.log" 2>&1 &
echo $! >"$RUN/sqlserver.pid"
for i in $(seq 60); do (exec 3<>/dev/tcp/127.0.0.1/$TDS_PORT) 2>/dev/null && break; sleep 0.5; done
kill -0 "$(cat "$RUN/sqlserver.pid")" 2>/dev/null && (exec 3<>/dev/tcp/127.0.0.1/$TDS_PORT) 2>/dev/null \
  || { cat "$RUN/sqlserver.log" >&2; echo "start-db: the SQL Server stand-in did not start" >&2; exit 1; }
echo "start-db: MariaDB ($SOCK) and the SQL Server stand-in (127.0.0.1:$TDS_PORT) are up; logs in $RUN"
