#!/usr/bin/env bash
# Makes the settings file TicketManager reads at start: OUTDIR/AppSett.mdb (SQLite, from
# AppSett.seed.sql, then each NAME=VALUE argument sets row NAME to VALUE) wrapped as
# OUTDIR/Appett.ASI = one byte 0x47, the file, one byte 0x00.
# Usage: make-settings.sh OUTDIR [NAME=VALUE ...]
set -euo pipefail
out=${1:?usage: make-settings.sh OUTDIR}
here=$(cd "$(dirname "$0")" && pwd)
rm -f "$out/AppSett.mdb"
sqlite3 "$out/AppSett.mdb" < "$here/AppSett.seed.sql"
for setting in "${@:2}"; do
  sqlite3 "$out/AppSett.mdb" "UPDATE Settings SET SettingValue='${setting#*=}' WHERE SettingName='${setting%%=*}'"
done
{ printf '\x47'; cat "$out/AppSett.mdb"; printf '\x00'; } > "$out/Appett.ASI"
rm -f "$out/AppSett.mdb"
