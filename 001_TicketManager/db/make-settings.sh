#!/usr/bin/env bash
# Makes the settings file TicketManager reads at start: OUTDIR/AppSett.mdb (SQLite, from
# AppSett.seed.sql) wrapped as OUTDIR/Appett.ASI = one byte 0x47, the file, one byte 0x00.
# Usage: make-settings.sh OUTDIR
set -euo pipefail
out=${1:?usage: make-settings.sh OUTDIR}
here=$(cd "$(dirname "$0")" && pwd)
rm -f "$out/AppSett.mdb"
sqlite3 "$out/AppSett.mdb" < "$here/AppSett.seed.sql"
{ printf '\x47'; cat "$out/AppSett.mdb"; printf '\x00'; } > "$out/Appett.ASI"
rm -f "$out/AppSett.mdb"
