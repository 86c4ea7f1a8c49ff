#!/usr/bin/env bash
# calvaTix: build, test and start.
#   bash run.sh test    builds everything and runs every test (with PostgreSQL, the SQL Server stand-in and Xvfb)
#   bash run.sh start   builds and starts the program with PostgreSQL, the SQL Server stand-in and Azurite
set -euo pipefail
cd "$(dirname "$0")"
ROOT=$PWD
export MONO_IOMAP=all
# The program is written for Mexican Spanish settings (dates as dd/MM/yyyy): Mono takes its culture from LANG.
MONO_LANG=es_MX.UTF-8
# CALVATIX_PORT and CALVATIX_DB let several copies run side by side (default 1433, and calvatix for the start, calvatix_test for the tests).
PORT=${CALVATIX_PORT:-1433}
DEFAULT_DB=calvatix; [ "${1:-}" = test ] && DEFAULT_DB=calvatix_test
DB=${CALVATIX_DB:-$DEFAULT_DB}
# CALVATIX_AZURITE_PORT: the port of Azurite's blob service (default 10000), or CALVATIX_PORT + 1000 when that is set.
AZPORT=${CALVATIX_AZURITE_PORT:-$(( PORT == 1433 ? 10000 : PORT + 1000 ))}
AZDIR=""
export CALVATIX_PG="Host=127.0.0.1;Port=5432;Database=$DB;Username=calvatix;Password=calvatix"
PIDS=()

stop_all() {
  for p in "${PIDS[@]:-}"; do [ -n "$p" ] && kill "$p" 2>/dev/null || true; done
  [ -n "$AZDIR" ] && rm -rf "$AZDIR" || true
}
trap stop_all EXIT

wait_port() { for _ in $(seq 1 120); do (exec 3<>"/dev/tcp/127.0.0.1/$1") 2>/dev/null && return 0; sleep 0.5; done; echo "port $1 did not open" >&2; return 1; }

build() {
  dotnet build stubs/SqlServer/SqlServer.vbproj -c Release -v q -nologo
  dotnet build tests/calvaTix.Tests/calvaTix.Tests.vbproj -v q -nologo
  sed -i -e "s/127.0.0.1,[0-9]*;Initial Catalog=[a-z0-9_]*;/127.0.0.1,$PORT;Initial Catalog=$DB;/" \
    -e "s#BlobEndpoint=http://127.0.0.1:[0-9]*/#BlobEndpoint=http://127.0.0.1:$AZPORT/#" \
    src/bin/Debug/net48/calvaTix.exe.config tests/calvaTix.Tests/bin/Debug/net48/calvaTix.Tests.dll.config
}

database() {
  # PostgreSQL: start the cluster; the tests get a new database each run ($1 = fresh), the start keeps
  # the one it has and loads the schema and the seed data only when the database does not exist yet.
  local cluster; cluster=$(pg_lsclusters -h | awk 'NR==1 {print $1, $2}')
  [ -n "$cluster" ] || { pg_createcluster 15 main >/dev/null; cluster="15 main"; }
  pg_ctlcluster $cluster start >/dev/null 2>&1 || true
  wait_port 5432
  su postgres -c "psql -q -c \"DO \\\$\\\$ BEGIN IF NOT EXISTS (SELECT FROM pg_roles WHERE rolname = 'calvatix') THEN CREATE ROLE calvatix LOGIN PASSWORD 'calvatix'; END IF; END \\\$\\\$\"" >/dev/null
  [ "${1:-}" = fresh ] && su postgres -c "dropdb --if-exists $DB"
  [ -n "$(su postgres -c "psql -tAc \"SELECT 1 FROM pg_database WHERE datname = '$DB'\"")" ] && return 0
  su postgres -c "createdb -O calvatix $DB"
  for f in db/*.sql; do
    PGPASSWORD=calvatix psql -q -v ON_ERROR_STOP=1 -h 127.0.0.1 -U calvatix -d "$DB" -f "$f" >/dev/null
  done
}

services() {
  database "${1:-}"
  dotnet stubs/SqlServer/bin/Release/net10.0/SqlServer.dll --port "$PORT" > "/tmp/calvatix-sqlserver-$PORT.log" 2>&1 &
  PIDS+=($!)
  wait_port "$PORT"
  # Azurite (npm package azurite): the Azure Blob storage of the fuel tickets, blob service only.
  command -v azurite-blob >/dev/null || { echo "azurite-blob not found: npm install -g azurite" >&2; return 1; }
  # The tests' data lives in a temp folder; the start keeps its data beside its database.
  local loc=/var/tmp/calvatix-azurite-$DB
  if [ "${1:-}" = fresh ]; then AZDIR=$(mktemp -d /tmp/calvatix-azurite.XXXXXX); loc=$AZDIR; fi
  mkdir -p "$loc"
  azurite-blob --blobHost 127.0.0.1 --blobPort "$AZPORT" --location "$loc" --silent --skipApiVersionCheck > "/tmp/calvatix-azurite-$AZPORT.log" 2>&1 &
  PIDS+=($!)
  wait_port "$AZPORT"
}

display() {
  if [ -z "${DISPLAY:-}" ]; then
    Xvfb :77 -screen 0 1680x1050x24 >/dev/null 2>&1 &
    PIDS+=($!)
    export DISPLAY=:77
    sleep 1
  fi
}

case "${1:-}" in
  test)
    build
    services fresh
    display
    runner=$(find "$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')/xunit.runner.console/2.9.3" -name xunit.console.exe -path '*net472*' | head -1)
    rc=0
    LANG=$MONO_LANG mono "$runner" tests/calvaTix.Tests/bin/Debug/net48/calvaTix.Tests.dll -parallel none -noshadow "${@:2}" | tee "/tmp/calvatix-tests-$PORT.log" || rc=$?
    # The plain closing line: N passed, N failed.
    sed -n 's/.*Total: \([0-9]*\), Errors: \([0-9]*\), Failed: \([0-9]*\), Skipped: \([0-9]*\).*/\1 \2 \3 \4/p' "/tmp/calvatix-tests-$PORT.log" |
      awk '{print $1-$2-$3-$4 " passed, " $2+$3 " failed, " $4 " skipped"}'
    exit $rc
    ;;
  start)
    build
    services
    display
    cd src/bin/Debug/net48 && LANG=$MONO_LANG mono calvaTix.exe
    ;;
  *)
    echo "usage: bash run.sh test|start" >&2; exit 2 ;;
esac
