#!/usr/bin/env bash
# ./run.sh start   builds and starts OEVIEWUNDEL (under Xvfb where there is no display)
# ./run.sh test    builds the program and runs its tests
# Both first bring up the SQL Server stand-in of stubs/ on 127.0.0.1:14330 (the port of
# dsnCompStr in src/App.config) with src/schema.sql and stubs/sample-data.sql, unless it is up.
set -euo pipefail
cd "$(dirname "$0")"
port=14330
up() { (exec 3<>/dev/tcp/127.0.0.1/$port) 2>/dev/null; }
if ! up; then
  dotnet build stubs/SqlServerStandIn -nologo -v q
  nohup dotnet stubs/SqlServerStandIn/bin/Debug/net10.0/SqlServerStandIn.dll $port "${TMPDIR:-/tmp}/oeviewundel.db" \
    src/schema.sql stubs/sample-data.sql > "${TMPDIR:-/tmp}/oeviewundel-standin.log" 2>&1 &
  for _ in $(seq 100); do up && break; sleep 0.2; done
fi
display() { if [ -n "${DISPLAY:-}" ]; then "$@"; else xvfb-run -a -s "-screen 0 1280x800x24" "$@"; fi; }
case "${1:-start}" in
  test) display dotnet test tests/OEVIEWUNDEL.Tests ;;
  start) dotnet build src -nologo -v q && cd src/bin/Debug/net48 && display mono OEVIEWUNDEL.exe ;;
  *) echo "usage: $0 start|test" >&2; exit 2 ;;
esac
