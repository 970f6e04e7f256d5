#!/usr/bin/env bash
# Starts / stops the SQL Server stand-in (stubs/SqlServer) in the background on 127.0.0.1.
#
#   bash scripts/sqlserver.sh start [--port N] [--data DIR] [--login USER:PASSWORD]... [--company DB]... [--sql FILE]...
#   bash scripts/sqlserver.sh stop  [--data DIR]
#
# Defaults: port 14330, data folder .data/sqlserver, login sa:sa, one company database TWO.
# A new data folder gets the schema: the system database DYNAMICS (stubs/SqlServer/schema/system.sql), then
# each company database (stubs/SqlServer/schema/company.sql, 003_ECRViewer2010/sql/*.sql,
# 001_BankReconciliation/sql/*.sql), then the --sql files in their order. A file whose first line is
# "-- database: system" runs in DYNAMICS, "-- database: company" in every company database, and any other
# file runs as it is (its own USE statements pick the database; "DB=FILE" runs it in DB).
# A data folder that already holds databases keeps them and loads nothing.
set -euo pipefail
root="$(cd "$(dirname "$0")/.." && pwd)"
cmd="${1:-}"; shift || true
port=14330; data="$root/.data/sqlserver"; logins=(); companies=(); extra=()
while [ $# -gt 0 ]; do
    case "$1" in
        --port) port="$2"; shift 2 ;;
        --data) data="$2"; shift 2 ;;
        --login) logins+=("$2"); shift 2 ;;
        --company) companies+=("$2"); shift 2 ;;
        --sql) extra+=("$2"); shift 2 ;;
        *) echo "sqlserver.sh: unknown option $1" >&2; exit 2 ;;
    esac
done
[ ${#logins[@]} -gt 0 ] || logins=(sa:sa)
[ ${#companies[@]} -gt 0 ] || companies=(TWO)
pidfile="$data/server.pid"

case "$cmd" in
    stop)
        if [ -f "$pidfile" ]; then
            pid=$(cat "$pidfile")
            kill -TERM "$pid" 2>/dev/null || true
            for _ in $(seq 50); do kill -0 "$pid" 2>/dev/null || break; sleep 0.1; done
            rm -f "$pidfile"
        fi
        exit 0 ;;
    start) ;;
    *) echo "usage: sqlserver.sh start|stop [options]" >&2; exit 2 ;;
esac

dll="$root/stubs/SqlServer/bin/Debug/net10.0/SqlServer.dll"
[ -f "$dll" ] || dotnet build "$root/stubs/SqlServer/SqlServer.csproj" -nologo -v q >&2

# --sql arguments for one file: by its "-- database:" line.
args=()
add() {
    local f="$1" kind
    kind=$(head -1 "$f" | sed -n 's/^-- *database: *\([A-Za-z]*\).*/\1/p')
    case "$kind" in
        system) args+=(--sql "DYNAMICS=$f") ;;
        company) for c in "${companies[@]}"; do args+=(--sql "$c=$f"); done ;;
        *) args+=(--sql "$f") ;;
    esac
}
add "$root/stubs/SqlServer/schema/system.sql"
for f in "$root/stubs/SqlServer/schema/company.sql" "$root"/003_ECRViewer2010/sql/*.sql "$root"/001_BankReconciliation/sql/*.sql; do
    [ -f "$f" ] && add "$f"
done
for f in ${extra[@]+"${extra[@]}"}; do
    if [ -f "$f" ]; then add "$(cd "$(dirname "$f")" && pwd)/$(basename "$f")"; else args+=(--sql "$f"); fi
done
for l in "${logins[@]}"; do args+=(--login "$l"); done

mkdir -p "$data"
if [ -f "$pidfile" ] && kill -0 "$(cat "$pidfile")" 2>/dev/null; then
    echo "sqlserver.sh: already running (pid $(cat "$pidfile"))" >&2; exit 1
fi
log="$data/server.log"
nohup dotnet "$dll" --port "$port" --data "$data" "${args[@]}" >"$log" 2>&1 </dev/null &
echo $! >"$pidfile"
for _ in $(seq 600); do
    if grep -q "listening on" "$log"; then grep "listening on" "$log"; exit 0; fi
    if ! kill -0 "$(cat "$pidfile")" 2>/dev/null; then cat "$log" >&2; rm -f "$pidfile"; exit 1; fi
    sleep 0.1
done
echo "sqlserver.sh: the server did not start; see $log" >&2
exit 1
