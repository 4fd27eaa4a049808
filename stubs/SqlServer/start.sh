#!/bin/bash
# Starts the SQL Server stand-in: PostgreSQL 15 (data in /tmp/payroll-pg, 127.0.0.1:5433) with a fresh "payroll" database
# loaded from sql/schema.sql and sql/sample.sql, and the TDS listener (SqlServerStandIn) on 127.0.0.1:14330.
# Usage: stubs/SqlServer/start.sh [tds port]. Environment: PAYROLL_PGDATA, PAYROLL_PGPORT, PAYROLL_TDSPORT, SQLSTANDIN_PROCS (procedure files folder).
set -e
HERE="$(cd "$(dirname "$0")" && pwd)"
PGBIN=/usr/lib/postgresql/15/bin
PGDATA="${PAYROLL_PGDATA:-/tmp/payroll-pg}"
PGPORT="${PAYROLL_PGPORT:-5433}"
TDSPORT="${1:-${PAYROLL_TDSPORT:-14330}}"
PROCS="${SQLSTANDIN_PROCS:-$HERE/sql/procs}"
PGCONN="Host=127.0.0.1;Port=$PGPORT;Username=postgres;Database=payroll"
as_pg() { if [ "$(id -u)" = 0 ]; then su postgres -s /bin/bash -c "cd /tmp && $*"; else bash -c "$*"; fi; }

if [ ! -s "$PGDATA/PG_VERSION" ]; then
  mkdir -p "$PGDATA"
  [ "$(id -u)" = 0 ] && chown postgres: "$PGDATA"
  as_pg "$PGBIN/initdb -D '$PGDATA' -U postgres -A trust -E UTF8 --locale=C.UTF-8" >/dev/null
fi
if ! as_pg "$PGBIN/pg_ctl -D '$PGDATA' status" >/dev/null 2>&1; then
  as_pg "$PGBIN/pg_ctl -D '$PGDATA' -l '$PGDATA/postgres.log' -w -o \"-p $PGPORT -k /tmp -c listen_addresses=127.0.0.1\" start" >/dev/null
fi

# The previous listener (if any) goes first: it holds connections to the database about to be re-created.
PIDFILE="$PGDATA/sqlstandin.pid"
if [ -f "$PIDFILE" ] && grep -qs SqlServerStandIn "/proc/$(cat "$PIDFILE")/cmdline"; then
  kill "$(cat "$PIDFILE")"; while kill -0 "$(cat "$PIDFILE")" 2>/dev/null; do sleep 0.1; done
fi

PSQL=(env PGOPTIONS="-c client_min_messages=warning" psql -X -q -h 127.0.0.1 -p "$PGPORT" -U postgres -v ON_ERROR_STOP=1)
"${PSQL[@]}" -d postgres -c "DROP DATABASE IF EXISTS payroll WITH (FORCE)" -c "CREATE DATABASE payroll"
for f in "$HERE/sql/schema.sql" "$HERE/sql/sample.sql"; do
  if [ -f "$f" ]; then "${PSQL[@]}" -d payroll -f "$f" >/dev/null; fi
done

dotnet build "$HERE/SqlServerStandIn.vbproj" -c Release -nologo -v q >"$PGDATA/build.log" 2>&1 || { cat "$PGDATA/build.log"; exit 1; }
nohup dotnet "$HERE/bin/Release/net10.0/SqlServerStandIn.dll" "$TDSPORT" "$PGCONN" "$PROCS" >"$PGDATA/sqlstandin.log" 2>&1 &
echo $! >"$PIDFILE"
for _ in $(seq 100); do
  if (exec 3<>"/dev/tcp/127.0.0.1/$TDSPORT") 2>/dev/null; then
    echo "Data Source=127.0.0.1,$TDSPORT;Initial Catalog=payroll;User ID=sa;Password=sa"
    exit 0
  fi
  kill -0 "$(cat "$PIDFILE")" 2>/dev/null || break
  sleep 0.2
done
echo "SQL Server stand-in did not start; see $PGDATA/sqlstandin.log" >&2
exit 1
