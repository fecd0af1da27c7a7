#!/usr/bin/env bash
# MT1218: ./run.sh test  - install, set up the database, build and run all tests
#         ./run.sh start - install, set up the database, build and start the program
set -euo pipefail
cd "$(dirname "$0")"
DB=${MT1218_DB:-mt1218}

pkgs="mono-devel libmono-system-windows-forms4.0-cil xvfb xauth postgresql fonts-ipafont-gothic"
if ! dpkg -s $pkgs >/dev/null 2>&1; then
    apt-get update -qq
    DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $pkgs >/dev/null
fi

# PostgreSQL stands in for the store system's Oracle server.
ver=$(ls /usr/lib/postgresql | sort -n | tail -1)
pg_lsclusters -h | grep -q "^$ver main" || pg_createcluster "$ver" main >/dev/null
pg_ctlcluster "$ver" main start 2>/dev/null || true
until pg_isready -q -h localhost; do sleep 1; done
psql_pg() { su postgres -c "psql -qtAX $*"; }
[ "$(psql_pg "-c \"SELECT 1 FROM pg_roles WHERE rolname='mt1218'\"")" = 1 ] ||
    psql_pg "-c \"CREATE ROLE mt1218 LOGIN PASSWORD 'mt1218'\""
[ "$(psql_pg "-c \"SELECT 1 FROM pg_database WHERE datname='$DB'\"")" = 1 ] ||
    psql_pg "-c \"CREATE DATABASE $DB OWNER mt1218\""
export PGPASSWORD=mt1218 PGOPTIONS="-c client_min_messages=warning"
psql_db() { psql -qtAX -h localhost -U mt1218 -d "$DB" -v ON_ERROR_STOP=1 "$@"; }
psql_db -f src/DB/schema.sql
[ "$(psql_db -c 'SELECT count(*) FROM m_tenpo')" != 0 ] || psql_db -f stubs/sample_data.sql

export MONO_IOMAP=all FONTCONFIG_FILE=$PWD/src/fonts.conf
# Mono's X11 keyboard needs a UTF-8 locale for keys that type non-ASCII text.
export LANG=${LANG:-C.UTF-8}
xrun() { if [ -n "${DISPLAY:-}" ]; then "$@"; else xvfb-run -a -s "-screen 0 1280x1024x24" "$@"; fi; }
case "${1:-}" in
    test)
        dotnet build MT1218.slnx -nologo -v q
        xrun dotnet test MT1218.slnx --no-build -nologo | tee /tmp/mt1218-test.log
        sed -nE 's/.*Failed: +([0-9]+), Passed: +([0-9]+).*/tests: \2 passed, \1 failed/p' /tmp/mt1218-test.log ;;
    start)
        dotnet build src/MT1218.vbproj -nologo -v q
        xrun mono src/bin/Debug/net48/MT1218.exe ;;
    *)
        echo "usage: $0 test|start" >&2; exit 2 ;;
esac
