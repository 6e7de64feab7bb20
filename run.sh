#!/usr/bin/env bash
# Starts one part: bash run.sh BrireLor | bash run.sh TCPLink  (build first with build.sh)
set -euo pipefail
cd "$(dirname "$0")"
part=${1:?BrireLor or TCPLink}
case "$part" in
  BrireLor) exe=001_BrireLor/src/bin/Debug/net48/BrireLor.exe ;;
  TCPLink)  exe=002_TCPLink/src/bin/Debug/net48/TCPLink.exe ;;
  *) echo "usage: run.sh BrireLor|TCPLink"; exit 2 ;;
esac
[ -f "$exe" ] || { echo "$exe is missing: run build.sh first"; exit 1; }
[ "$part" = BrireLor ] && bash 001_BrireLor/data/install.sh
export MONO_WINFORMS_XIM_STYLE=disabled MONO_IOMAP=all PATH="$(pwd)/stubs/bin:$PATH"
if [ -n "${DISPLAY:-}" ]; then exec mono "$exe" "${@:2}"; else exec xvfb-run -a mono "$exe" "${@:2}"; fi
