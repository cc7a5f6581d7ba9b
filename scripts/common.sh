# Shared by test.sh and start.sh: what to install, what to build, and where things live.
ROOT=$(cd "$(dirname "${BASH_SOURCE[0]}")/.." && pwd)
export MONO_IOMAP=all
export DOTNET_CLI_TELEMETRY_OPTOUT=1 DOTNET_NOLOGO=1 DOTNET_SKIP_FIRST_TIME_EXPERIENCE=1

# Projects in the build, in order. A project joins this list as soon as it compiles;
# the README says which are still out and why.
BUILD_PROJECTS=(
  stubs/XtremeCommandBars/XtremeCommandBars.csproj
  001_AxXtremeCommandBars/src/AxXtremeCommandBars.csproj
  002_XtremeCalendarControl/src/XtremeCalendarControl.csproj
  003_XtremeShortcutBar/src/XtremeShortcutBar.csproj
)
# Test assemblies (relative to ROOT) run by test.sh.
TEST_ASSEMBLIES=(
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
  local p
  for p in "${BUILD_PROJECTS[@]}"; do
    echo "== build $p"
    dotnet build "$ROOT/$p" -nologo -v:q -clp:ErrorsOnly || return 1
  done
}

start_services() {
  [ -f "$ROOT/scripts/services.sh" ] || return 0
  bash "$ROOT/scripts/services.sh" start
}

stop_services() {
  [ -f "$ROOT/scripts/services.sh" ] || return 0
  bash "$ROOT/scripts/services.sh" stop
}
