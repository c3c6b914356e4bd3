#!/usr/bin/env bash
# (Re)creates the store database ap601 on this machine's PostgreSQL from db/schema.sql and db/seed.sql,
# and builds Zip3.mdb (an SQLite file served by the Jet stand-in) from db/zip3.sql into the folder given ($1).
set -euo pipefail
here="$(cd "$(dirname "$0")" && pwd)"
db="${AP601_DB:-ap601}"   # the database name (the program's App.config names ap601)
sudo_pg() { if [ "$(id -un)" = postgres ]; then "$@"; else su postgres -c "$(printf '%q ' "$@")"; fi; }
sudo_pg psql -q -v ON_ERROR_STOP=1 -c "DROP DATABASE IF EXISTS $db WITH (FORCE)" >/dev/null
sudo_pg psql -q -v ON_ERROR_STOP=1 -c "DO \$\$BEGIN IF NOT EXISTS (SELECT FROM pg_roles WHERE rolname='ap601') THEN CREATE ROLE ap601 LOGIN PASSWORD 'ap601'; END IF; END\$\$" >/dev/null
sudo_pg psql -q -v ON_ERROR_STOP=1 -c "CREATE DATABASE $db OWNER ap601 ENCODING 'UTF8' TEMPLATE template0" >/dev/null
for f in schema.sql seed.sql; do
  [ -f "$here/$f" ] && PGPASSWORD=ap601 psql -q -v ON_ERROR_STOP=1 -h localhost -U ap601 -d "$db" -f "$here/$f" >/dev/null
done
# Head office stand-in: head office's database on this machine, as the connection string in
# src/fmMDOrder.Init.vb names it: database BHQ, owned by the login role whose name and password are that
# string's UID and PWD as written. It holds the store schema (PO_H and PO_I are what head-office mode
# reads and writes); db/import-bhq.sh puts a store order into it.
sudo_pg psql -q -v ON_ERROR_STOP=1 -c 'DROP DATABASE IF EXISTS "BHQ" WITH (FORCE)' >/dev/null
sudo_pg psql -q -v ON_ERROR_STOP=1 -c "DO \$\$BEGIN IF NOT EXISTS (SELECT FROM pg_roles WHERE rolname='<user>') THEN CREATE ROLE \"<user>\" LOGIN PASSWORD '<password>'; END IF; END\$\$" >/dev/null
sudo_pg psql -q -v ON_ERROR_STOP=1 -c 'CREATE DATABASE "BHQ" OWNER "<user>" ENCODING '"'UTF8'"' TEMPLATE template0' >/dev/null
PGPASSWORD='<password>' psql -q -v ON_ERROR_STOP=1 -h localhost -U '<user>' -d BHQ -f "$here/schema.sql" >/dev/null
for dir in "$@"; do
  mkdir -p "$dir" && rm -f "$dir/Zip3.mdb"
  [ -f "$here/zip3.sql" ] && sqlite3 "$dir/Zip3.mdb" < "$here/zip3.sql"
done
exit 0
