#!/usr/bin/env bash
# bash run.sh test   installs what this machine lacks, builds everything, brings up the database
#                    (loading its schema where it is missing) and runs the tests
# bash run.sh start  the same, then starts the program (under Xvfb when there is no display)
set -euo pipefail
cd "$(dirname "$0")"
export LANG=en_US.UTF-8

need=()
command -v mono >/dev/null || need+=(mono-complete)
command -v xvfb-run >/dev/null && command -v xauth >/dev/null || need+=(xvfb xauth)
ls /usr/lib/postgresql/*/bin/postgres >/dev/null 2>&1 || need+=(postgresql)
command -v psql >/dev/null || need+=(postgresql-client)
if [ ${#need[@]} -gt 0 ]; then
  apt-get update -qq
  DEBIAN_FRONTEND=noninteractive apt-get install -y -qq "${need[@]}" >/dev/null
fi

dotnet build -v q -nologo -clp:ErrorsOnly stubs/SqlServer/SqlServer.vbproj
if [ "${1:-test}" = start ]; then
  dotnet build -v q -nologo -clp:ErrorsOnly src/EditSQLViewDesign.vbproj
else
  dotnet build -v q -nologo -clp:ErrorsOnly tests/Tests.vbproj
  dotnet build -v q -nologo -clp:ErrorsOnly examples/ColumnPropertiesExample/ColumnPropertiesExample.vbproj
fi

# PostgreSQL behind the SQL Server stand-in: a cluster of its own on 127.0.0.1:5433.
pg=$(ls -d /usr/lib/postgresql/*/bin | sort -V | tail -1)
data=/tmp/renvobex-pg
if [ ! -f $data/PG_VERSION ]; then
  mkdir -p $data && chown postgres $data
  runuser -u postgres -- "$pg/initdb" -D $data -A trust -U postgres --no-locale --no-sync >/dev/null
fi
runuser -u postgres -- "$pg/pg_ctl" -D $data status >/dev/null ||
  runuser -u postgres -- "$pg/pg_ctl" -D $data -o "-p 5433 -k /tmp -c listen_addresses=127.0.0.1" -l $data/log -w start >/dev/null

# The SQL Server stand-in on 127.0.0.1:1433, and the schema where the database lacks it.
standin=stubs/SqlServer/bin/Debug/net10.0/SqlServer.dll
pkill -f 'net10.0/SqlServer.dll$' && sleep 1
nohup dotnet $standin >/tmp/renvobex-sqlserver.log 2>&1 &
psql -h 127.0.0.1 -p 5433 -U postgres -d renvobex -c "select 1 from CallSheet limit 0" >/dev/null 2>&1 ||
  dotnet $standin --load src/Schema.sql RENVOBEX
for i in $(seq 50); do (echo >/dev/tcp/127.0.0.1/1433) 2>/dev/null && break; sleep 0.2; done

if [ "${1:-test}" = start ]; then
  exe=src/bin/Debug/net48/EditSQLViewDesign.exe
  if [ -n "${DISPLAY:-}" ]; then mono $exe; else xvfb-run -a mono $exe; fi
else
  runner=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')xunit.runner.console/2.9.3/tools/net472/xunit.console.exe
  timeout 1200 xvfb-run -a -s "-screen 0 1280x1024x24" mono "$runner" tests/bin/Debug/net48/Tests.dll | tee /tmp/renvobex-tests.log
  sed -n 's/.*Total: \([0-9]*\), Errors: \([0-9]*\), Failed: \([0-9]*\), Skipped: \([0-9]*\).*/\1 \2 \3 \4/p' /tmp/renvobex-tests.log |
    while read total errors failed skipped; do echo "tests: $((total - failed - skipped)) passed, $((failed + errors)) failed, $skipped skipped"; done
fi
