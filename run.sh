#!/usr/bin/env bash
# Builds and runs the project under Mono.
#   ./run.sh test       build everything and run the tests (prints "N passed, N failed")
#   ./run.sh attach     start the SQL Server stand-in and AttachDB
#   ./run.sh valrobex   start ValroBex (the stand-in must be running, the database attached)
set -euo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all
ROOT=$PWD

build() { dotnet build Build.sln -nologo -v q -clp:ErrorsOnly; }
# starts the SQL Server stand-in on 127.0.0.1:1433 unless something already answers there (it keeps running)
server() { (exec 3<>/dev/tcp/127.0.0.1/1433) 2>/dev/null || { (cd "$ROOT/bin/SqlServer" && nohup mono SqlServer.exe 1433 >/dev/null 2>&1 &); sleep 1; }; }

case "${1:-}" in
  test)
    build
    out=$(mktemp)
    set +e
    # the runner has been seen to hang in its fonts library on exit after its summary: it is stopped then
    timeout -k 10 1800 xvfb-run -a mono ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe \
      "$ROOT/bin/Tests/Tests.dll" -noappdomain 2>&1 | tee "$out"
    set -e
    sum() { grep -oP "$1: \K[0-9]+" "$out" | tail -1 || echo 0; }
    total=$(sum Total); failed=$(sum Failed); errors=$(sum Errors); skipped=$(sum Skipped)
    echo "$(( ${total:-0} - ${failed:-0} - ${skipped:-0} )) passed, $(( ${failed:-0} + ${errors:-0} )) failed"
    failed=$(( ${failed:-0} + ${errors:-0} )); total=${total:-0}
    [ "$failed" = 0 ] && [ "$total" != 0 ]
    ;;
  attach)
    build
    db="$ROOT/bin/AttachDB/Database"
    mkdir -p "$db"
    [ -f "$db/FendebexPOSDB.mdf" ] || mono "$ROOT/bin/SqlServer/SqlServer.exe" --make-db "$ROOT/SR_DatabaseLayer/Schema.sql" "$db/FendebexPOSDB.mdf"
    [ -f "$db/FendebexPOSDB_log.LDF" ] || : > "$db/FendebexPOSDB_log.LDF"
    server
    cd "$ROOT/bin/AttachDB" && mono AttachDB.exe
    ;;
  valrobex)
    build
    server
    cd "$ROOT/bin/ValroBex" && mono ValroBex.exe
    ;;
  *) sed -n 2,6p "$0"; exit 1 ;;
esac
