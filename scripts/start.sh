#!/usr/bin/env bash
# Starts program C10 as the main menu would: bash scripts/start.sh [company staff terminal computer]
set -u
. "$(dirname "$0")/services.sh"
cd "$ROOT"
BASE=${MITERIO_BASE:-$ROOT/build/app}
start_postgres || exit 1
psql -lqt | cut -d'|' -f1 | grep -qw "$DB_NAME" || load_db >/dev/null || exit 1
start_sqlserver || exit 1
dotnet build -v q -nologo -clp:ErrorsOnly -o "$BASE/Bin" src/MiteRio.vbproj || exit 1
write_udl "$BASE"
export COMPUTERNAME=${COMPUTERNAME:-PC01}
[ $# -ge 4 ] || set -- 0001 9999 T001 PC01
run_x mono "$BASE/Bin/MiteRio.exe" "$@"
