#!/usr/bin/env bash
# Creates the reference databases under CommonDataPath (/usr/share/BrireLor on Mono) when missing.
set -euo pipefail
here=$(cd "$(dirname "$0")" && pwd)
dest=/usr/share/BrireLor
mkdir -p "$dest"
for db in BrireLor ThaiLao8; do
  [ -f "$dest/$db.mdb" ] || sqlite3 "$dest/$db.mdb" < "$here/$db.sql"
done
