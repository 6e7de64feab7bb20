#!/usr/bin/env bash
# Creates the reference databases under CommonDataPath (/usr/share/BrireLor on Mono) when missing,
# and records BrireLor's install path.
set -euo pipefail
here=$(cd "$(dirname "$0")" && pwd)
dest=/usr/share/BrireLor
mkdir -p "$dest"
for db in BrireLor ThaiLao8; do
  [ -f "$dest/$db.mdb" ] || sqlite3 "$dest/$db.mdb" < "$here/$db.sql"
done

# Records BrireLor's folder (the exe's, ending with a separator) as its installer would, in
# Mono's registry: HKLM\SOFTWARE\LSWin\BrireLor InstallPath, read by BrireLor and TCPLink.
export BRIRELOR_FOLDER="$(cd "$here/../src/bin/Debug/net48" && pwd)/"
csharp -e 'Microsoft.Win32.Registry.LocalMachine.CreateSubKey(@"SOFTWARE\LSWin\BrireLor").SetValue("InstallPath", System.Environment.GetEnvironmentVariable("BRIRELOR_FOLDER"));'
