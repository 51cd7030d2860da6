#!/usr/bin/env bash
# Installs what is missing, starts PostgreSQL on 127.0.0.1 with the program's database, builds,
# then runs the tests or starts the program.
#   bash run.sh test           build and pass the tests (under Xvfb)
#   bash run.sh start [TYPE]   start the program; TYPE is PUR (default), IMP, or a return type such as PRT
set -euo pipefail
cd "$(dirname "$0")"

need=""
command -v mono >/dev/null || need="$need mono-complete"
[ -e /usr/lib/libgdiplus.so.0 ] || need="$need libgdiplus"
command -v xvfb-run >/dev/null || need="$need xvfb"
command -v xauth >/dev/null || need="$need xauth"
command -v pg_ctlcluster >/dev/null || need="$need postgresql"
if [ -n "$need" ]; then
  apt-get update -qq
  DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $need >/dev/null
fi

read -r pgver pgcluster _ < <(pg_lsclusters -h | head -n 1)
pg_ctlcluster "$pgver" "$pgcluster" start >/dev/null 2>&1 || true
# The wait is bounded: a server that does not come up fails the run instead of stalling it.
for _ in $(seq 120); do runuser -u postgres -- pg_isready -q -h 127.0.0.1 && break; sleep 1; done
runuser -u postgres -- pg_isready -q -h 127.0.0.1 || { echo "PostgreSQL did not start on 127.0.0.1" >&2; exit 1; }
if [ -z "$(runuser -u postgres -- psql -tAc "select 1 from pg_database where datname='poupdtpur'")" ]; then
  runuser -u postgres -- psql -q -v ON_ERROR_STOP=1 -c "create role poupdtpur login password 'poupdtpur'" 2>/dev/null || true
  runuser -u postgres -- psql -q -v ON_ERROR_STOP=1 -c "create database poupdtpur owner poupdtpur"
  PGOPTIONS="--client-min-messages=warning" PGPASSWORD=poupdtpur psql -q -v ON_ERROR_STOP=1 -h 127.0.0.1 -U poupdtpur -d poupdtpur -f db/schema.sql -f db/data.sql
fi

# Mono's Windows Forms opens the display, closes it and opens it again: an Xvfb that resets when its
# last client leaves can refuse the second connection ("Could not open display").
xvfb=(xvfb-run -a -s "-screen 0 1280x1024x24 -noreset")

case "${1:-}" in
  test)
    # No build server outlives the run: a CI that waits for every process it started ends with it.
    dotnet build tests/MODPOUPDTPUR.Tests.vbproj -c Release -nologo -v q -clp:ErrorsOnly --disable-build-servers
    # The tests run inside the console runner: under Mono its separate agent process at times drops
    # the connection as it stops ("Tcp transport error"), or dies while it unloads the tests. A hung
    # run is stopped rather than left to stall the build.
    timeout -k 10 900 "${xvfb[@]}" mono "$HOME/.nuget/packages/nunit.consolerunner/3.16.3/tools/nunit3-console.exe" \
      tests/bin/Release/net48/MODPOUPDTPUR.Tests.dll --inprocess --noresult --labels=Before --timeout=60000
    ;;
  start)
    dotnet build src/MODPOUPDTPUR.vbproj -c Release -nologo -v q -clp:ErrorsOnly --disable-build-servers
    if [ -n "${DISPLAY:-}" ]; then
      mono src/bin/Release/net48/MODPOUPDTPUR.exe "${@:2}"
    else
      "${xvfb[@]}" mono src/bin/Release/net48/MODPOUPDTPUR.exe "${@:2}"
    fi
    ;;
  *) echo "usage: bash run.sh test | start [TYPE]" >&2; exit 2 ;;
esac
