#!/bin/bash
# Builds every project of Main.sln and runs every test project under Mono with xunit.runner.console.
# Exits non-zero when the build or any test fails. Starts the site (and with it MariaDB and the SQL Server stand-in)
# with scripts/start-site.sh when it is not answering, since the site and database tests drive them.
set -u
cd "$(dirname "$0")/.."
export MONO_IOMAP=all
dotnet build Main.sln -nodeReuse:false -clp:ErrorsOnly -v:quiet || { echo "build failed"; exit 1; }
tested=$(for p in tests/*/*.Tests.vbproj; do ls "$(dirname "$p")"/*.vb >/dev/null 2>&1 && echo "$p"; done)
for p in $tested; do dotnet build "$p" -nodeReuse:false -clp:ErrorsOnly -v:quiet || { echo "build of $p failed"; exit 1; }; done
curl -s -o /dev/null "http://127.0.0.1:${SITE_PORT:-8080}/logon.aspx" || scripts/start-site.sh || { echo "site start failed"; exit 1; }
runner=$(ls -d ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
rc=0; passed=0; failed=0
for p in $tested; do
  dll=$(dirname "$p")/bin/Debug/$(basename "$p" .vbproj).dll
  # Mono can hang unloading the runner's AppDomain once the tests have finished, before the summary: the runner is
  # stopped after 25 minutes, and a run whose tests all finished counts by its tests' own lines.
  out=$(xvfb-run -a timeout -k 10 1500 mono "$runner" "$dll" -noshadow -parallel none -verbose 2>&1); r=$?
  echo "$out" | grep -vE "\[(STARTING|FINISHED)\]"
  sum=$(echo "$out" | grep -E "^ *[^ ]+ +Total: " | tail -1)
  t=$(echo "$sum" | sed -nE 's/.*Total: ([0-9]+).*/\1/p'); f=$(echo "$sum" | sed -nE 's/.*Failed: ([0-9]+).*/\1/p'); e=$(echo "$sum" | sed -nE 's/.*Errors: ([0-9]+).*/\1/p')
  if [ $r -eq 124 ] && [ -z "$sum" ] && echo "$out" | grep -q "^  Finished: "; then
    t=$(echo "$out" | grep -c "\[FINISHED\]"); f=$(echo "$out" | grep -c "\[FAIL\]"); r=$f
    echo "   $(basename "$dll" .dll): the runner hung after its tests finished and was stopped; Total: $t, Failed: $f"
  fi
  passed=$((passed + ${t:-0} - ${f:-0})); failed=$((failed + ${f:-0}))
  [ $r -ne 0 ] && rc=1 && [ "${f:-0}" = 0 ] && failed=$((failed + 1))
done
echo "$passed passed, $failed failed"
exit $rc
