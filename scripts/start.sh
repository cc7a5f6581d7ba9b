#!/usr/bin/env bash
# Builds if needed, starts MariaDB and the stand-ins, and runs the program under Mono
# on $DISPLAY (or under Xvfb when there is none).
set -u
source "$(dirname "$0")/common.sh"
cd "$ROOT"
install_deps || exit 1
exe="$ROOT/MelriVio/src/bin/Debug/net48/MelriVio.exe"
[ -f "$exe" ] || build_all || exit 1
start_services || exit 1
trap stop_services EXIT
cd "$(dirname "$exe")"
if [ -n "${DISPLAY:-}" ]; then mono "$exe" "$@"; else xvfb-run -a -s "-screen 0 1280x1024x24" mono "$exe" "$@"; fi
