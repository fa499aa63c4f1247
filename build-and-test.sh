#!/usr/bin/env bash
# Builds every project of the solution and runs every test project under Mono.
# Installs what a fresh machine lacks (Debian's mono-complete, xvfb, libgdiplus).
# Last line: "N passed, N failed". Exits non-zero when the build or a test fails.
set -u
cd "$(dirname "$0")"
if ! command -v mono >/dev/null || ! command -v xvfb-run >/dev/null; then
  export DEBIAN_FRONTEND=noninteractive
  apt-get update -qq >/dev/null && apt-get install -y -qq mono-complete xvfb libgdiplus >/dev/null || { echo "install failed"; exit 1; }
fi
export MONO_IOMAP=all
dotnet build Lorvonia.sln -c Release -nologo -v q 2>&1 | grep -E "error|Warn|Error|Elapsed" ; [ "${PIPESTATUS[0]}" -eq 0 ] || { echo "build failed"; echo "0 passed, 1 failed"; exit 1; }
runner=$(find "${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net472" -name xunit.console.exe | head -n 1)
passed=0; failed=0; rc=0
for dll in tests/*/bin/Release/net48/*.Tests.dll; do
  out=$(xvfb-run -a -s "-screen 0 1280x1024x24 -noreset" mono "$runner" "$dll" -noshadow -parallel none -appdomains denied 2>&1); r=$?
  echo "$out" | grep -vE "^\s*$" | tail -n 40
  line=$(echo "$out" | grep -E "Total: [0-9]+" | tail -n 1)
  t=$(echo "$line" | sed -E 's/.*Total: ([0-9]+).*/\1/'); f=$(echo "$line" | sed -E 's/.*Failed: ([0-9]+).*/\1/')
  e=$(echo "$line" | sed -E 's/.*Errors: ([0-9]+).*/\1/'); s=$(echo "$line" | sed -E 's/.*Skipped: ([0-9]+).*/\1/')
  if [ -z "$line" ]; then failed=$((failed+1)); rc=1; continue; fi
  passed=$((passed + t - f - e - s)); failed=$((failed + f + e))
  [ "$r" -eq 0 ] || rc=1
done
echo "$passed passed, $failed failed"
[ "$failed" -eq 0 ] && [ "$rc" -eq 0 ]
