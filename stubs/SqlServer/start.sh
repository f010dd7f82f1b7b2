#!/bin/bash
# Starts the stand-in for Microsoft SQL Server: PostgreSQL 15 on this machine, each named database (default drcenter)
# made when missing from 001_DrCenter/db/schema.sql and tsql.sql, and the TDS server (SqlServer.vbproj) in the
# background. Its port and PostgreSQL login come from sqlserver.ini. Run as root. Usage: start.sh [dbname ...]
set -e
here="$(cd "$(dirname "$0")" && pwd)"
ini="$here/sqlserver.ini"
get() { sed -n "s/^$1 *= *//p" "$ini" | tr -d '\r'; }
port=$(get port); pghost=$(get pghost); pgport=$(get pgport); pguser=$(get pguser); pgpass=$(get pgpassword)
schema="$here/../../001_DrCenter/db/schema.sql"
[ $# -gt 0 ] || set -- drcenter
su_psql() { runuser -u postgres -- psql -p "$pgport" -qAtX -v ON_ERROR_STOP=1 "$@"; }

pg_ctlcluster 15 main status >/dev/null 2>&1 || pg_ctlcluster 15 main start
if [ "$(su_psql -c "select 1 from pg_roles where rolname = '$pguser'")" != 1 ]; then
  su_psql -c "create role \"$pguser\" login"
fi
su_psql -c "alter role \"$pguser\" password '$pgpass'"

for db in "$@"; do
  db=$(echo "$db" | tr A-Z a-z)
  [ "$(su_psql -c "select 1 from pg_database where datname = '$db'")" = 1 ] && continue
  su_psql -c "create database \"$db\" owner \"$pguser\""
  files=()
  if [ -f "$schema" ]; then files+=("$schema"); else echo "start.sh: no $schema; $db gets only tsql.sql" >&2; fi
  files+=("$here/tsql.sql")
  for f in "${files[@]}"; do
    if ! PGPASSWORD="$pgpass" PGOPTIONS="-c client_min_messages=warning" psql -h "$pghost" -p "$pgport" -U "$pguser" -d "$db" -qAtX -v ON_ERROR_STOP=1 -f "$f" >/dev/null; then
      su_psql -c "drop database \"$db\""
      echo "start.sh: loading $f into $db failed" >&2; exit 1
    fi
  done
done

listening() { (exec 3<>"/dev/tcp/127.0.0.1/$port") 2>/dev/null; }
listening && exit 0
dll="$here/bin/Release/net10.0/SqlServer.dll"
if [ ! -f "$dll" ] || [ -n "$(find "$here" -maxdepth 1 \( -name '*.vb' -o -name '*.vbproj' \) -newer "$dll")" ]; then
  dotnet build "$here/SqlServer.vbproj" -c Release -v q -nologo >/tmp/sqlserver-stand-in-build.log 2>&1 \
    || { cat /tmp/sqlserver-stand-in-build.log >&2; exit 1; }
fi
setsid nohup dotnet "$dll" "$ini" >/tmp/sqlserver-stand-in.log 2>&1 < /dev/null &
for i in $(seq 1 60); do listening && exit 0; sleep 0.5; done
echo "start.sh: the stand-in did not listen on port $port; see /tmp/sqlserver-stand-in.log" >&2
exit 1
