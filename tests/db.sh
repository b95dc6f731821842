#!/bin/bash
# BDAvt for the tests and the README: a PostgreSQL 15 cluster on 127.0.0.1:5432 with database BDAvt made from
# 002_LanriVio/src/BDAvt.sql, and the SQL Server stand-in (stubs/SqlServer) on 127.0.0.1:1433.
#   bash db.sh start DIR   # DIR: a new folder for the cluster, build and logs
#   bash db.sh stop DIR
# Run from the repo root. As root the cluster runs as user postgres, so DIR must be reachable by
# that user (a folder under /tmp is). Clients: "Data Source=127.0.0.1,1433;User ID=sa;Password=x;Initial Catalog=BDAvt".
set -e
PGBIN=/usr/lib/postgresql/15/bin
DIR=$(realpath -m "$2")
AS=()
[ "$(id -u)" = 0 ] && AS=(runuser -u postgres --)
case "$1" in
start)
  mkdir -p "$DIR"
  [ "$(id -u)" = 0 ] && chown postgres "$DIR"
  "${AS[@]}" $PGBIN/initdb -D "$DIR/data" -U postgres -A trust -E UTF8 --locale=C.UTF-8 >"$DIR/initdb.log"
  "${AS[@]}" $PGBIN/pg_ctl -D "$DIR/data" -l "$DIR/pg.log" -o "-k $DIR -h 127.0.0.1 -p 5432" -w start
  $PGBIN/createdb -h 127.0.0.1 -p 5432 -U postgres BDAvt
  $PGBIN/psql -h 127.0.0.1 -p 5432 -U postgres -d BDAvt -v ON_ERROR_STOP=1 -q -f 002_LanriVio/src/BDAvt.sql
  dotnet build stubs/SqlServer/SqlServer.vbproj -c Release -o "$DIR/sqlserver" -nologo -v q
  PGHOST=127.0.0.1 PGPORT=5432 PGUSER=postgres nohup dotnet "$DIR/sqlserver/SqlServer.dll" 1433 >"$DIR/sqlserver.log" 2>&1 &
  echo $! >"$DIR/sqlserver.pid"
  for i in $(seq 100); do (exec 3<>/dev/tcp/127.0.0.1/1433) 2>/dev/null && break; sleep 0.2; done
  ;;
stop)
  kill "$(cat "$DIR/sqlserver.pid")" 2>/dev/null || true
  "${AS[@]}" $PGBIN/pg_ctl -D "$DIR/data" -m fast -w stop
  ;;
esac
