#!/bin/bash
# Stops the SQL Server stand-in and the MariaDB that scripts/start-db.sh started (by their pid files).
RUN=/tmp/zenmerel-db
for p in sqlserver mariadb; do
  f=$RUN/$p.pid
  [ -s "$f" ] || continue
  pid=$(cat "$f")
  if kill "$pid" 2>/dev/null; then
    for i in $(seq 60); do kill -0 "$pid" 2>/dev/null || break; sleep 0.5; done
  fi
  rm -f "$f"
done
exit 0
