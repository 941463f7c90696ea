#!/usr/bin/env bash
# Installs what is missing (Debian), builds everything and, with "test", runs all tests under
# Xvfb; with "run", starts the program (under Xvfb when there is no display).
set -euo pipefail
cd "$(dirname "$0")"

need=()
command -v mono >/dev/null || need+=(mono-complete)
[ -f /usr/lib/mono/4.5/Mono.Data.Sqlite.dll ] || need+=(libmono-sqlite4.0-cil)
command -v xvfb-run >/dev/null || need+=(xvfb xauth)
command -v gcc >/dev/null || need+=(gcc)
if [ ${#need[@]} -gt 0 ]; then
  apt-get update -qq
  DEBIAN_FRONTEND=noninteractive apt-get install -y -qq "${need[@]}" >/dev/null
fi

dotnet build -nologo -v q 001_DBDocuments/tests/DBDocuments.Tests.vbproj
dotnet build -nologo -v q 002_DevExpressXtraSpellChecker/tests/SpellChecker.Tests.csproj

x() { if [ -n "${DISPLAY:-}" ]; then "$@"; else xvfb-run -a -s "-screen 0 1280x900x24" "$@"; fi; }

case "${1:-}" in
  test)
    runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
    home=$(mktemp -d)
    status=0
    for dll in 002_DevExpressXtraSpellChecker/tests/bin/Debug/net48/SpellChecker.Tests.dll 001_DBDocuments/tests/bin/Debug/net48/DBDocuments.Tests.dll; do
      HOME=$home x mono "$runner" "$dll" -parallel none -noshadow | tee -a "$home/out.txt" || status=1
    done
    awk '/Total:/ { gsub(",", ""); t += $3; f += $7 + $5 } END { print t - f " passed, " f " failed" }' "$home/out.txt"
    exit $status ;;
  run)
    cd 001_DBDocuments/src/bin/Debug/net48 && x mono DBDocuments.exe ;;
esac
