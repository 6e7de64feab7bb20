#!/usr/bin/env bash
# Installs what is missing, builds every part and runs all tests under Mono.
# Last line: "N passed, N failed".
set -euo pipefail
cd "$(dirname "$0")"

need=()
for c in mono:mono-complete csharp:mono-complete xvfb-run:xvfb xauth:xauth gcc:gcc sqlite3:sqlite3; do
  command -v "${c%%:*}" >/dev/null || need+=("${c#*:}")
done
[ -f /usr/lib/mono/4.5/Mono.Data.Sqlite.dll ] || need+=(mono-complete)
dpkg -s fonts-thai-tlwg >/dev/null 2>&1 || need+=(fonts-thai-tlwg)  # Thai glyphs for the Thai-Lao list
if [ ${#need[@]} -gt 0 ]; then
  apt-get update -qq
  DEBIAN_FRONTEND=noninteractive apt-get install -y -qq "${need[@]}" >/dev/null
fi

parts=(001_BrireLor/src/BrireLor.vbproj 002_TCPLink/src/TCPLink.vbproj)
tests=(001_BrireLor/tests/BrireLor.Tests.vbproj 002_TCPLink/tests/TCPLink.Tests.vbproj)
for p in "${parts[@]}" "${tests[@]}"; do
  out=$(dotnet build -nologo -v q "$p" 2>&1) || { echo "$out"; echo "build failed: $p"; exit 1; }
  echo "$out" | grep -E " error | warning " | sort -u || true
done

# Native stand-ins, beside each exe and test assembly.
for out in 001_BrireLor/src 001_BrireLor/tests; do
  for lib in LaoKey8 kernel32 user32; do
    gcc -shared -fPIC -O2 -o "$out/bin/Debug/net48/lib$lib.so" "stubs/native/$lib.c"
  done
done
# The help file's stand-in, in BrireLor's folder (its install path).
cp stubs/help/BrireLor.chm 001_BrireLor/src/bin/Debug/net48/
bash 001_BrireLor/data/install.sh

# The tests run on fresh reference databases; the machine's own are put back afterwards.
dbs=/usr/share/BrireLor
saved=$(mktemp -d "$dbs/.before-tests.XXXXXX")
trap 'mv -f "$saved"/*.mdb "$dbs"/ && rmdir "$saved"' EXIT
trap 'exit 1' INT TERM HUP
mv "$dbs"/*.mdb "$saved"/
bash 001_BrireLor/data/install.sh

runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe)
export MONO_IOMAP=all
testhome=$(mktemp -d)
passed=0; failed=0
for t in "${tests[@]}"; do
  dll="$(dirname "$t")/bin/Debug/net48/$(basename "$t" .vbproj).dll"
  out=$(HOME="$testhome" xvfb-run -a mono "$runner" "$dll" -noshadow 2>&1) || true
  echo "$out"
  line=$(echo "$out" | grep -E "Total: [0-9]+" | tail -1)
  [ -n "$line" ] || { failed=$((failed+1)); continue; }
  total=$(echo "$line" | sed -E 's/.*Total: ([0-9]+).*/\1/')
  errs=$(echo "$line" | sed -E 's/.*Errors: ([0-9]+).*/\1/')
  fails=$(echo "$line" | sed -E 's/.*Failed: ([0-9]+).*/\1/')
  skips=$(echo "$line" | sed -E 's/.*Skipped: ([0-9]+).*/\1/')
  passed=$((passed + total - fails - skips))
  failed=$((failed + fails + errs))
done
echo "$passed passed, $failed failed"
[ "$failed" -eq 0 ]
