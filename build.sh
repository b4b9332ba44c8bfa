#!/usr/bin/env bash
# Builds the three programs and the stand-ins, starts the stand-ins the tests need, runs every test.
# Usage: bash build.sh            (build + all tests)
#        bash build.sh --no-test  (build only)
set -euo pipefail
cd "$(dirname "$0")"
root=$PWD
export MONO_IOMAP=all LANG=fr_FR.UTF-8 DOTNET_CLI_TELEMETRY_OPTOUT=1 DOTNET_NOLOGO=1
make -s -C stubs/winapi
for p in 001_Updater/src/Updater.csproj 002_FennedexUpdater/src/Fennedex_Updater.csproj \
         stubs/SqlServer/SqlServer.csproj 003_Fennedex/src/Fennedex.vbproj \
         tests/Updaters.Tests/Updaters.Tests.csproj 003_Fennedex/tests/Fennedex.Tests.vbproj; do
  dotnet build -nologo -v q "$p"
done
[ "${1:-}" = --no-test ] && exit 0

# Stand-ins the tests need (a fresh database from g5.sql)
source stubs/services.sh
pkill -f "SqlServer.dll --port 14500" && sleep 1 || true  # a stand-in left from an earlier run holds the port
rm -rf "$root/.run/test"
start_services "$root/.run/test" 14500
export FENNEDEX_SQL="Data Source=127.0.0.1,14500;Initial Catalog=G5;User ID=sa;Password=$SQL_PASSWORD"
export PATH=$root/stubs/bin:$PATH

pass=0; fail=0
run_xunit() { # $1 = test output folder, $2 = test dll
  cp -n ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/* "$1/"
  cp stubs/Config.ini "$1/"
  /usr/bin/python3 stubs/ai/make_model.py "$1/"
  (cd "$1" && timeout 1200 xvfb-run -a -s "-screen 0 1920x1080x24" mono xunit.console.exe "$2" -xml "$1/result.xml" -parallel none -noshadow) || true
  local a; a=$(grep -o '<assembly [^>]*' "$1/result.xml" 2>/dev/null) || { fail=$((fail + 1)); return; }
  n() { echo "$a" | grep -o " $1=\"[0-9]*\"" | tr -dc 0-9; }
  pass=$((pass + $(n passed))); fail=$((fail + $(n failed) + $(n errors)))
}
run_xunit "$root/tests/Updaters.Tests/bin/Debug" Updaters.Tests.dll
run_xunit "$root/003_Fennedex/tests/bin/Debug" Fennedex.Tests.dll
stop_services
echo "tests: $pass passed, $fail failed"
[ "$fail" = 0 ] && [ "$pass" -gt 0 ]
