#!/usr/bin/env bash
# Starts TicketManager the README way: builds it, starts PostgreSQL (and CUPS with the PDF
# queue), creates the database, makes the settings file Appett.ASI beside the program (with the
# NAME=VALUE arguments, as make-settings.sh takes them), starts the card-terminal stand-in, and
# runs the program under Mono (Xvfb 1024x768 unless DISPLAY is set).
set -euo pipefail
root=$(cd "$(dirname "$0")/.." && pwd)
export MONO_IOMAP=all
dotnet build "$root/001_TicketManager/src/TicketManager.vbproj" -nologo -v q
out="$root/001_TicketManager/src/bin/Debug/net48"
bash "$root/.ci/services"
bash "$root/001_TicketManager/db/create-db.sh"
bash "$root/001_TicketManager/db/make-settings.sh" "$out" "$@"
if [ -f "$root/stubs/Terminal/Terminal.vbproj" ]; then
  dotnet build "$root/stubs/Terminal/Terminal.vbproj" -nologo -v q
fi
terminal="$root/stubs/Terminal/bin/Debug/net48/Terminal.exe"
if [ -f "$terminal" ]; then
  mono "$terminal" 17000 & tpid=$!
  trap 'kill $tpid 2>/dev/null' EXIT
fi
cd "$out"
if [ -n "${DISPLAY:-}" ]; then
  mono TicketManager.exe
else
  # A window manager, where installed, lets Main's WindowState=Maximized take effect.
  xvfb-run -a -s "-screen 0 1024x768x24" bash -c \
    'command -v openbox >/dev/null && { openbox & sleep 1; }; exec env MONO_IOMAP=all mono TicketManager.exe'
fi
