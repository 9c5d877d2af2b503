#!/usr/bin/env bash
# Builds everything and runs the tests: bash scripts/test.sh [extra xunit.console options]
set -u
. "$(dirname "$0")/services.sh"
cd "$ROOT"
start_postgres && load_db >/dev/null && start_sqlserver || exit 1
dotnet build -v q -nologo -clp:ErrorsOnly tests/Tests.vbproj || exit 1
write_udl "$ROOT/build/test"
export COMPUTERNAME=PC01
run_x timeout 1800 mono "$ROOT/build/test/Bin/Tests.exe" 0001 9999 T001 PC01 "$@"
