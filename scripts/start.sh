#!/usr/bin/env bash
# Builds if needed, starts MariaDB and the stand-ins, and runs the program under Mono
# on $DISPLAY (or under Xvfb when there is none).
set -u
source "$(dirname "$0")/common.sh"
cd "$ROOT"
install_deps || exit 1
exe="$ROOT/004_MelriVio/src/bin/Debug/net48/MelriVio.exe"
if [[ ! " ${BUILD_PROJECTS[*]} " == *" 004_MelriVio/src/MelriVio.csproj "* ]]; then
  echo "004 (the program) does not compile yet; see README.md"; exit 1
fi
[ -f "$exe" ] || build_all || exit 1
start_services || exit 1
trap stop_services EXIT
cd "$(dirname "$exe")"
if [ -n "${DISPLAY:-}" ]; then mono "$exe" "$@"; else xvfb-run -a -s "-screen 0 1280x1024x24" mono "$exe" "$@"; fi
