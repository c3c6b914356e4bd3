#!/usr/bin/env bash
# Head office stand-in: copies store order $1 (its PO_H and PO_I rows) from the store database
# (ap601, or $AP601_DB) into head office's database BHQ (db/setup.sh), as head office's import of
# the sent order file would. BHQ gives the rows RNo numbers of its own; an order copied again is replaced.
set -euo pipefail
[ $# -eq 1 ] || { echo "usage: $0 OrderNo" >&2; exit 2; }
store() { PGPASSWORD=ap601 psql -q -X -v ON_ERROR_STOP=1 -h localhost -U ap601 -d "${AP601_DB:-ap601}" -v no="$1" "${@:2}"; }
bhq() { PGPASSWORD='<password>' psql -q -X -v ON_ERROR_STOP=1 -h localhost -U '<user>' -d BHQ -v no="$1" "${@:2}"; }
bhq "$1" -f - <<'SQL'
DELETE FROM po_i WHERE orderno = :'no';
DELETE FROM po_h WHERE orderno = :'no';
SQL
for table in po_h po_i; do
  cols=$(store "$1" -Atc "SELECT string_agg(column_name, ',' ORDER BY ordinal_position) FROM information_schema.columns WHERE table_name = '$table' AND column_name <> 'rno'")
  store "$1" -f - <<<"COPY (SELECT $cols FROM $table WHERE orderno = :'no' ORDER BY rno) TO STDOUT" \
    | bhq "$1" -c "COPY $table ($cols) FROM STDIN"
done
