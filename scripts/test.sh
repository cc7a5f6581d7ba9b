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
  # The summary is read from the runner's output: Mono may crash while finalizing forms when the
  # test domain unloads, after the results are printed but before an XML file would be written.
  xvfb-run -a -s "-screen 0 1280x1024x24" mono "$runner" "$ROOT/$t" -parallel none -noshadow 2>&1 | tee "$results/$name.txt"
  grep -Eq "^ +$name +Total: [0-9]+, Errors: 0, Failed: 0," "$results/$name.txt" || status=1
done
python3 - "$results" <<'PY' || true
import glob, re, sys
p = f = s = 0
for x in glob.glob(sys.argv[1] + "/*.txt"):
    m = re.search(r"Total: (\d+), Errors: (\d+), Failed: (\d+), Skipped: (\d+)", open(x, errors="replace").read())
    if m:
        t, e, fl, sk = map(int, m.groups()); f += e + fl; s += sk; p += t - fl - sk
    else:
        f += 1  # the runner died before its summary
line = f"{p} passed, {f} failed" + (f", {s} skipped" if s else "")
open(sys.argv[1] + "/summary", "w").write(line + "\n")
print(line)
PY
exit $status
