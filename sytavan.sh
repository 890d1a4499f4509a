#!/usr/bin/env bash
# The program's commands: ./sytavan.sh start [parameter]  |  ./sytavan.sh test
# start: PostgreSQL started, database "sytavan" created and loaded when missing, build, then the
#        menu stand-in opens the bill-of-materials window (settings in run/BUSNET.ini).
# test:  build and run the tests on a fresh database "sytavan_test" (under Xvfb when no display).
set -euo pipefail
here=$(cd "$(dirname "$0")" && pwd)
cd "$here"
export PGPASSWORD=sytavan PGOPTIONS="-c client_min_messages=warning"

psql_su() { su postgres -c "psql -v ON_ERROR_STOP=1 -q $*"; }

database() {  # database NAME [fresh]
  pg_ctlcluster 15 main start 2>/dev/null || true
  for i in $(seq 30); do pg_isready -q -h localhost && break; sleep 1; done
  psql_su "-tc \"SELECT 1 FROM pg_roles WHERE rolname='sytavan'\"" | grep -q 1 ||
    psql_su "-c \"CREATE ROLE sytavan LOGIN SUPERUSER PASSWORD 'sytavan'\""
  if [ "${2:-}" = fresh ]; then psql_su "-c 'DROP DATABASE IF EXISTS $1'"; fi
  if ! psql_su "-tc \"SELECT 1 FROM pg_database WHERE datname='$1'\"" | grep -q 1; then
    psql_su "-c 'CREATE DATABASE $1 OWNER sytavan'"
    psql -v ON_ERROR_STOP=1 -q -h localhost -U sytavan -d "$1" -f src/BNDBDIBA/BNDBDIBA.sql -f stubs/DATI.sql
  fi
}

case "${1:-}" in
  start)
    database sytavan
    dotnet build SytaVan.slnx -v q -nologo
    mkdir -p run
    [ -f run/BUSNET.ini ] || cp stubs/Host/BUSNET.ini run/BUSNET.ini
    exec mono bin/BUSNET.exe run/BUSNET.ini "${2:-}"
    ;;
  test)
    database sytavan_test fresh
    if [ -z "${DISPLAY:-}" ]; then exec xvfb-run -a "$0" test-run; fi
    exec "$0" test-run
    ;;
  test-run)
    dotnet test tests/Tests.vbproj -nologo --logger "console;verbosity=normal"
    ;;
  *) echo "usage: $0 start [parameter] | test"; exit 2 ;;
esac
