#!/usr/bin/env bash
# Part of the Oracle stand-in: starts Debian's PostgreSQL, creates the role and database that the
# shipped settings (src/INI/共通初期設定.xml, Xmlオラクル) name when they are missing, and loads
# db/schema.sql and stubs/oracle.sql into a database it has just created. Safe to run again.
set -euo pipefail
here=$(cd "$(dirname "$0")/.." && pwd)
conn=$(sed -n 's:.*<Xmlオラクル>\(.*\)</Xmlオラクル>.*:\1:p' "$here/src/INI/共通初期設定.xml")
get() { echo "$conn" | tr ';' '\n' | sed -n "s/^$1=//p"; }
db=$(get Database); user=$(get Username); pass=$(get Password)
service postgresql start >/dev/null
for i in $(seq 1 30); do su postgres -c "pg_isready -q" && break; sleep 1; done
psql_su() { su postgres -c "psql -v ON_ERROR_STOP=1 -qtA $*"; }
if [ -z "$(psql_su "-c \"SELECT 1 FROM pg_roles WHERE rolname = '$user'\"")" ]; then
  psql_su "-c \"CREATE ROLE $user LOGIN PASSWORD '$pass'\""
fi
if [ -z "$(psql_su "-c \"SELECT 1 FROM pg_database WHERE datname = '$db'\"")" ]; then
  psql_su "-c \"CREATE DATABASE $db OWNER $user\""
  PGPASSWORD=$pass psql -h localhost -U "$user" -d "$db" -v ON_ERROR_STOP=1 -q -f "$here/db/schema.sql" -f "$here/stubs/oracle.sql"
fi
