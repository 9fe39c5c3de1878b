#!/usr/bin/env bash
# Stops what start.sh started: the TDS listener and the PostgreSQL cluster in the work folder.
here=$(cd "$(dirname "$0")" && pwd)
work=${SQLSERVER_WORK:-$here/../../.work/sqlserver}
[ -f "$work/standin.pid" ] && kill "$(cat "$work/standin.pid")" 2>/dev/null && rm -f "$work/standin.pid"
pgbin=$(ls -d /usr/lib/postgresql/*/bin | sort -V | tail -1)
if [ -f "$work/data/postmaster.pid" ]; then
  if [ "$(id -u)" = 0 ]; then runuser -u postgres -- "$pgbin/pg_ctl" -D "$work/data" -m fast stop >/dev/null
  else "$pgbin/pg_ctl" -D "$work/data" -m fast stop >/dev/null; fi
fi
exit 0
