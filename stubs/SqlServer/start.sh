#!/usr/bin/env bash
# Starts the SQL Server stand-in: a PostgreSQL cluster in a work folder (made on first use, with
# the login and the "master" database), then the TDS listener in front of it.
# Settings: SQLSERVER_PORT (1433), PG_PORT (54329), SQLSERVER_USER (sa), SQLSERVER_PASSWORD
# (Calla.2026), SQLSERVER_WORK (.work/sqlserver at the repository's root).
set -euo pipefail
here=$(cd "$(dirname "$0")" && pwd)
work=${SQLSERVER_WORK:-$here/../../.work/sqlserver}
port=${SQLSERVER_PORT:-1433}
pgport=${PG_PORT:-54329}
user=${SQLSERVER_USER:-sa}
export PGPASSWORD=${SQLSERVER_PASSWORD:-Calla.2026}
pgbin=$(ls -d /usr/lib/postgresql/*/bin | sort -V | tail -1)
mkdir -p "$work"
work=$(cd "$work" && pwd)
as_postgres() { if [ "$(id -u)" = 0 ]; then runuser -u postgres -- "$@"; else "$@"; fi; }
if [ ! -f "$work/data/PG_VERSION" ]; then
  [ "$(id -u)" = 0 ] && chown postgres "$work"
  as_postgres bash -c "printf '%s\n' \"\$PGPASSWORD\" > '$work/pw'"
  as_postgres "$pgbin/initdb" -D "$work/data" -U "$user" --pwfile="$work/pw" -A scram-sha-256 -E UTF8 --locale=C.UTF-8 >/dev/null
  rm -f "$work/pw"
fi
as_postgres "$pgbin/pg_ctl" -D "$work/data" -l "$work/postgres.log" -w \
  -o "-p $pgport -k $work -c listen_addresses=127.0.0.1" start >/dev/null
psql="psql -h 127.0.0.1 -p $pgport -U $user -v ON_ERROR_STOP=1 -qtA"
if [ -z "$($psql -d postgres -c "select 1 from pg_database where datname = 'master'")" ]; then
  # string + string, as T-SQL writes it, in every database made from template1.
  $psql -d template1 -c "CREATE OPERATOR + (LEFTARG = text, RIGHTARG = text, FUNCTION = textcat)"
  $psql -d postgres -c "CREATE DATABASE master"
fi
dotnet build "$here/SqlServer.vbproj" -c Release -o "$work/bin" -nologo -v q >/dev/null
nohup dotnet "$work/bin/SqlServerStandIn.dll" --port "$port" --pg-port "$pgport" >"$work/standin.log" 2>&1 &
echo $! >"$work/standin.pid"
for _ in $(seq 50); do
  (exec 3<>/dev/tcp/127.0.0.1/"$port") 2>/dev/null && { echo "SQL Server stand-in on 127.0.0.1,$port (user $user)"; exit 0; }
  sleep 0.2
done
echo "the stand-in did not start; see $work/standin.log" >&2
exit 1
