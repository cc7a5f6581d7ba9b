#!/usr/bin/env bash
# Starts or stops what the program talks to: MariaDB, the SQL Server stand-in (stubs/SqlServer) in front of it,
# and the services stand-in (stubs/Services) once it exists. Data, logs and pid files live in .services/ (git-ignored).
# Usage: bash scripts/services.sh start|stop
set -u
ROOT=$(cd "$(dirname "${BASH_SOURCE[0]}")/.." && pwd)
RUN="$ROOT/.services"
MARIADB_PORT=${MARIADB_PORT:-3307}
SQLSERVER_PORT=${SQLSERVER_PORT:-1433}
export DOTNET_CLI_TELEMETRY_OPTOUT=1 DOTNET_NOLOGO=1

alive() { [ -f "$RUN/$1.pid" ] && kill -0 "$(cat "$RUN/$1.pid")" 2>/dev/null; }

wait_port() { # port seconds name
  local i
  for ((i = 0; i < $2 * 10; i++)); do
    (exec 3<>"/dev/tcp/127.0.0.1/$1") 2>/dev/null && return 0
    alive "$3" || break
    sleep 0.1
  done
  echo "$3 did not start; its log:"; tail -n 30 "$RUN/$3.log"; return 1
}

start_mariadb() {
  alive mariadb && return 0
  local bin; bin=$(command -v mariadbd || echo /usr/sbin/mariadbd)
  if [ ! -d "$RUN/mariadb" ]; then
    mariadb-install-db --no-defaults --datadir="$RUN/mariadb" --user=root --auth-root-authentication-method=normal \
      --skip-test-db > "$RUN/mariadb-install.log" 2>&1 || { cat "$RUN/mariadb-install.log"; return 1; }
  fi
  setsid "$bin" --no-defaults --datadir="$RUN/mariadb" --user=root --bind-address=127.0.0.1 --port="$MARIADB_PORT" \
    --socket="$RUN/mariadb.sock" --pid-file="$RUN/mariadb.pid" --lower-case-table-names=1 \
    --character-set-server=utf8mb4 --collation-server=utf8mb4_unicode_ci --skip-log-bin --max-connections=2000 \
    --sql-mode=STRICT_TRANS_TABLES,ERROR_FOR_DIVISION_BY_ZERO,NO_ENGINE_SUBSTITUTION,NO_BACKSLASH_ESCAPES \
    --innodb-flush-log-at-trx-commit=2 --innodb-buffer-pool-size=64M --innodb-file-per-table=0 > "$RUN/mariadb.log" 2>&1 9>&- &
  echo $! > "$RUN/mariadb.pid"
  wait_port "$MARIADB_PORT" 60 mariadb
}

# start_dotnet NAME PROJECT PORT ARGS...: builds a net10 stand-in when its build is missing or older than its
# sources, starts it in the background in a session of its own (setsid: it outlives the caller's process group)
# and waits for its port.
start_dotnet() {
  local name=$1 proj=$2 port=$3; shift 3
  alive "$name" && return 0
  local dir; dir=$(dirname "$ROOT/$proj")
  local dll="$dir/bin/Release/net10.0/$(basename "$proj" .csproj).dll"
  if [ ! -f "$dll" ] || [ -n "$(find "$dir" -name '*.cs' -newer "$dll" -not -path '*/obj/*' | head -1)" ]; then
    dotnet build "$ROOT/$proj" -c Release -nologo -v:q -clp:ErrorsOnly > "$RUN/$name-build.log" 2>&1 \
      || { cat "$RUN/$name-build.log"; return 1; }
  fi
  (cd "$ROOT" && exec setsid dotnet "$dll" "$@") > "$RUN/$name.log" 2>&1 9>&- &
  echo $! > "$RUN/$name.pid"
  wait_port "$port" 60 "$name"
}

start() {
  start_mariadb || return 1
  start_dotnet sqlserver stubs/SqlServer/SqlServer.csproj "$SQLSERVER_PORT" "$SQLSERVER_PORT" \
    --init MelriVio.Core/Database/MelriVio.sql --mariadb "Server=127.0.0.1;Port=$MARIADB_PORT;User ID=root" || return 1
  if [ -f "$ROOT/stubs/Services/Services.csproj" ]; then
    start_dotnet services stubs/Services/Services.csproj "${SERVICES_PORT:-8733}" "${SERVICES_PORT:-8733}" \
      --reports .services/error-reports || return 1
  fi
}

stop() {
  local name p
  for name in services sqlserver mariadb; do
    alive "$name" || continue
    p=$(cat "$RUN/$name.pid"); kill "$p"
    for ((i = 0; i < 300; i++)); do kill -0 "$p" 2>/dev/null || break; sleep 0.1; done
    rm -f "$RUN/$name.pid"
  done
}

mkdir -p "$RUN"
exec 9> "$RUN/lock"
flock 9   # one start or stop at a time
case "${1:-}" in
  start) start ;;
  stop) stop ;;
  *) echo "usage: $0 start|stop"; exit 2 ;;
esac
