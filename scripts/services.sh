# Sourced by test.sh and start.sh: PostgreSQL with db/ loaded, the SQL Server stand-in listening, and the
# program's folder layout (<base>/Bin, <base>/Reg/MainDB.udl) as the main menu would lay it out.
ROOT=$(cd "$(dirname "${BASH_SOURCE[0]}")/.." && pwd)
TDS_PORT=${MITERIO_TDS_PORT:-14330}
DB_NAME=${MITERIO_DB:-miterio}
export MONO_IOMAP=all

start_postgres() {
  local ver=$(ls /usr/lib/postgresql | sort -n | tail -1)
  pg_lsclusters -h | grep -q "^$ver main" || pg_createcluster "$ver" main >/dev/null
  pg_ctlcluster "$ver" main start 2>/dev/null || true
  for i in $(seq 30); do su postgres -c "psql -qAtc 'select 1'" >/dev/null 2>&1 && break; sleep 1; done
  su postgres -c "psql -qAtc \"select 1 from pg_roles where rolname='$(whoami)'\"" | grep -q 1 ||
    su postgres -c "createuser -s $(whoami)"
}

# A fresh database with the schema and the rows the program needs.
load_db() {
  pkill -f "SqlServer.dll $TDS_PORT " && sleep 0.5
  dropdb --force --if-exists "$DB_NAME" && createdb -E UTF8 -T template0 "$DB_NAME" &&
    psql -q -v ON_ERROR_STOP=1 -d "$DB_NAME" -f "$ROOT/db/schema.sql" -f "$ROOT/db/data.sql"
}

start_sqlserver() {
  (exec 3<>/dev/tcp/127.0.0.1/$TDS_PORT) 2>/dev/null && return 0
  dotnet build -v q -nologo -clp:ErrorsOnly -c Release -o "$ROOT/build/sqlserver" "$ROOT/stubs/SqlServer/SqlServer.vbproj" >/dev/null || return 1
  nohup dotnet "$ROOT/build/sqlserver/SqlServer.dll" "$TDS_PORT" "Host=/var/run/postgresql;Database=$DB_NAME;Username=$(whoami);Pooling=false" \
    >"$ROOT/build/sqlserver.log" 2>&1 &
  for i in $(seq 60); do (exec 3<>/dev/tcp/127.0.0.1/$TDS_PORT) 2>/dev/null && return 0; sleep 0.5; done
  echo "SQL Server stand-in did not start: see build/sqlserver.log" >&2; return 1
}

# write_udl <base>: <base>/Reg/MainDB.udl, a data-link file (UTF-16 with BOM) pointing at the stand-in.
write_udl() {
  mkdir -p "$1/Reg"
  python3 -c "import sys; open(sys.argv[1],'wb').write('\ufeff[oledb]\r\n; Everything after this line is an OLE DB initstring\r\nProvider=SQLOLEDB.1;Password=miterio;Persist Security Info=True;User ID=sa;Initial Catalog=$DB_NAME;Data Source=127.0.0.1,$TDS_PORT\r\n'.encode('utf-16-le'))" "$1/Reg/MainDB.udl"
}

# run_x <command...>: under the current display, or under Xvfb where there is none.
run_x() {
  if [ -n "${DISPLAY:-}" ]; then "$@"; else xvfb-run -a -s "-screen 0 1280x1024x24" "$@"; fi
}
