# Shared by test.sh and start.sh: what to install, what to build, and where things live.
ROOT=$(cd "$(dirname "${BASH_SOURCE[0]}")/.." && pwd)
export MONO_IOMAP=all
export DOTNET_CLI_TELEMETRY_OPTOUT=1 DOTNET_NOLOGO=1 DOTNET_SKIP_FIRST_TIME_EXPERIENCE=1

export LANG=${LANG:-en_US.UTF-8}
[ "$LANG" = C.UTF-8 ] && export LANG=en_US.UTF-8  # the program needs a real region (RegionInfo)

# Everything in MelriVio.sln builds; test assemblies (relative to ROOT) run by test.sh.
TEST_ASSEMBLIES=(
  tests/MelriVio.Tests/bin/Debug/net48/MelriVio.Tests.dll
  tests/MelriVio.Reporting.Tests/bin/Debug/net48/MelriVio.Reporting.Tests.dll
)

install_deps() {
  local need=()
  command -v mono >/dev/null 2>&1 || need+=(mono-complete)
  command -v xvfb-run >/dev/null 2>&1 || need+=(xvfb)
  command -v xauth >/dev/null 2>&1 || need+=(xauth)
  command -v mariadbd >/dev/null 2>&1 || [ -x /usr/sbin/mariadbd ] || need+=(mariadb-server)
  if [ ${#need[@]} -gt 0 ]; then
    echo "installing: ${need[*]}"
    apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq "${need[@]}" >/dev/null || return 1
  fi
}

build_all() {
  dotnet build "$ROOT/MelriVio.sln" -nologo -v:q -clp:ErrorsOnly
}

# Services already running (started by hand) are left running; those started here are stopped.
start_services() {
  local p="$ROOT/.services/sqlserver.pid"
  [ -f "$p" ] && kill -0 "$(cat "$p")" 2>/dev/null && SERVICES_WERE_RUNNING=1
  bash "$ROOT/scripts/services.sh" start
}

stop_services() {
  [ -n "${SERVICES_WERE_RUNNING:-}" ] || bash "$ROOT/scripts/services.sh" stop
}
