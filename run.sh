#!/bin/bash
# Sets this machine up for AP103, then runs the tests (./run.sh test) or starts the program (./run.sh start).
# Setup: installs what is missing (Mono, Xvfb, PostgreSQL, a CJK font), starts PostgreSQL,
# creates the ap103 role and database if absent and loads src/DB/AP103.sql.
set -eo pipefail
cd "$(dirname "$0")"
need=""
command -v mono >/dev/null || need="$need mono-complete"
command -v Xvfb >/dev/null || need="$need xvfb"
ls /usr/lib/postgresql/*/bin/postgres >/dev/null 2>&1 || need="$need postgresql"
fc-list 2>/dev/null | grep -qi zenhei || need="$need fonts-wqy-zenhei"
if [ -n "$need" ]; then
  apt-get update
  DEBIAN_FRONTEND=noninteractive apt-get install -y $need
fi
pg_lsclusters -h | while read ver name rest; do pg_ctlcluster "$ver" "$name" start 2>/dev/null || true; done
for i in $(seq 30); do pg_isready -h 127.0.0.1 -q && break; sleep 1; done
psql_su() { su postgres -c "psql -v ON_ERROR_STOP=1 -qtAc \"$1\""; }
[ "$(psql_su "select 1 from pg_roles where rolname='ap103'")" = 1 ] || psql_su "create role ap103 login password 'ap103'"
[ "$(psql_su "select 1 from pg_database where datname='ap103'")" = 1 ] || psql_su "create database ap103 owner ap103"
PGPASSWORD=ap103 psql -q -v ON_ERROR_STOP=1 -h 127.0.0.1 -U ap103 -d ap103 -f src/DB/AP103.sql
if [ -z "$DISPLAY" ]; then
  export DISPLAY=:77
  pgrep -f "Xvfb :77" >/dev/null || { rm -f /tmp/.X77-lock /tmp/.X11-unix/X77; Xvfb :77 -screen 0 1280x1024x24 >/dev/null 2>&1 & sleep 2; }
fi
case "$1" in
  test)
    dotnet build stubs/GoMenu/GoMenu.vbproj
    dotnet test tests/AP103.Tests/AP103.Tests.vbproj 2>&1 | tee /tmp/ap103-test.log
    ;;
  start)
    dotnet build src/AP103.vbproj
    dotnet build stubs/GoMenu/GoMenu.vbproj
    if [ "$2" = hqm ]; then
      mkdir -p src/bin/C:/GoBK
      cp stubs/GoMenu/bin/Debug/net48/GoMenu.exe 'src/bin/C:\GoBK\GoMenu.exe'
      cp stubs/GoMenu/bin/Debug/net48/GoMenu.exe src/bin/C:/GoBK/GoMenu.exe
      chmod +x 'src/bin/C:\GoBK\GoMenu.exe'
    fi
    cd src/bin && mono AP103.exe
    ;;
  *) echo "usage: $0 test|start [hqm]"; exit 2 ;;
esac
