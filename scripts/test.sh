#!/usr/bin/env bash
# Installs what is missing, builds, starts the services the tests need, runs every
# test assembly under Mono and Xvfb, stops what it started. Exits non-zero on any failure.
set -u
source "$(dirname "$0")/common.sh"
cd "$ROOT"
install_deps || { echo "install failed"; exit 1; }
build_all || { echo "build failed"; exit 1; }
results="$ROOT/.test-results"
rm -rf "$results"; mkdir -p "$results"
start_services || { echo "services failed to start"; stop_services; exit 1; }
trap stop_services EXIT
runner=$(ls -d "$HOME"/.nuget/packages/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe 2>/dev/null | head -1)
status=0
for t in "${TEST_ASSEMBLIES[@]}"; do
  name=$(basename "$t" .dll)
  echo "== test $name"
  xvfb-run -a -s "-screen 0 1280x1024x24" mono "$runner" "$ROOT/$t" -parallel none -noshadow -xml "$results/$name.xml" || status=1
done
python3 - "$results" <<'PY' || true
import glob, sys, xml.etree.ElementTree as ET
p = f = s = 0
for x in glob.glob(sys.argv[1] + "/*.xml"):
    for a in ET.parse(x).getroot().iter("assembly"):
        p += int(a.get("passed", 0)); f += int(a.get("failed", 0)); s += int(a.get("skipped", 0))
line = f"{p} passed, {f} failed" + (f", {s} skipped" if s else "")
open(sys.argv[1] + "/summary", "w").write(line + "\n")
print(line)
PY
exit $status
