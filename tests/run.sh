#!/usr/bin/env bash
# Installs what a new machine lacks, builds the program, the stand-ins and the tests, and runs the
# tests under Mono in an Xvfb display. Ends with the line "N passed, M failed".
set -uo pipefail
cd "$(dirname "$0")/.."
if ! command -v mono >/dev/null || ! command -v mkbundle >/dev/null || ! command -v Xvfb >/dev/null; then
  apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq mono-complete xvfb >/dev/null || exit 1
fi
dotnet build tests -c Release -v q -nologo -clp:ErrorsOnly || exit 1
dotnet build stubs/ExcelSession -c Release -v q -nologo -clp:ErrorsOnly -o stubs/ExcelSession/bin/out || exit 1
(cd stubs/ExcelSession/bin && mkbundle --simple --no-machine-config --no-config -o EXCEL out/ExcelSession.exe >/dev/null) || exit 1
export EXCEL_SESSION="$PWD/stubs/ExcelSession/bin/EXCEL"
runner="$(dotnet nuget locals global-packages -l | sed 's/^[^:]*: *//')/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe"
if [ -z "${DISPLAY:-}" ]; then
  Xvfb :91 -screen 0 1280x1024x24 >/dev/null 2>&1 & xvfb=$!
  trap 'kill $xvfb' EXIT
  export DISPLAY=:91
  sleep 1
fi
export HOME="$(mktemp -d)" MONO_IOMAP=all
mono "$runner" tests/bin/Release/net48/FileSearchReport.Tests.dll -parallel none -noshadow | tee "$HOME/out.txt"
status=${PIPESTATUS[0]}
sed -n 's/.*Total: \([0-9]*\), Errors: \([0-9]*\), Failed: \([0-9]*\), Skipped: \([0-9]*\).*/\1 \2 \3 \4/p' "$HOME/out.txt" | {
  read -r total errors failed skipped || { echo "0 passed, 1 failed"; exit 1; }
  echo "$((total - errors - failed - skipped)) passed, $((failed + errors)) failed"
}
exit $status
