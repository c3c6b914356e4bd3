#!/usr/bin/env bash
# Builds AP601 into run/bin, creates the database when it is missing, and starts the main window under Mono.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build src/AP601.vbproj -nologo -v q -o run/bin
if ! PGPASSWORD=ap601 psql -h localhost -U ap601 -d ap601 -c "select 1" >/dev/null 2>&1; then bash db/setup.sh run/bin; fi
[ -f run/bin/Zip3.mdb ] || sqlite3 run/bin/Zip3.mdb < db/zip3.sql
mkdir -p run/DAT run/LOG run/PRINT
export MONO_IOMAP=all
cd run/bin && exec mono AP601.exe "$@"
