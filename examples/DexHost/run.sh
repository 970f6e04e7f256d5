#!/usr/bin/env bash
# Plays the ERP for 001's add-in face: starts the SQL Server stand-in with a company database and the
# GL accounts of FILE.sql (default: accounts.sql beside this script), then DexHost asks
# DexBridge.helpVersion, opens AccountLookup on that company and prints the account index chosen.
# The company is the first database the file selects with USE (other than DYNAMICS/master), else TWO;
# the file runs in it. The window needs a display: on a machine without one, run it as
# `xvfb-run -a bash examples/DexHost/run.sh [FILE.sql]`.
set -euo pipefail
here="$(cd "$(dirname "$0")" && pwd)"; root="$(cd "$here/../.." && pwd)"
sql="$(realpath "${1:-$here/accounts.sql}")"
port="${PORT:-14339}"; data="$(mktemp -d)"
company=$(sed -n 's/^[[:space:]]*[Uu][Ss][Ee][[:space:]]\+\[\?\([A-Za-z0-9_]\+\)\]\?.*/\1/p' "$sql" | grep -vix 'DYNAMICS\|master' | head -1 || true)
company="${company:-TWO}"
dotnet build "$here/DexHost.vbproj" -nologo -v q >&2
dotnet build "$root/stubs/SqlServer/SqlServer.csproj" -nologo -v q >&2
trap 'bash "$root/scripts/sqlserver.sh" stop --data "$data"; rm -rf "$data"' EXIT
bash "$root/scripts/sqlserver.sh" start --port "$port" --data "$data" --login sa:sa --company "$company" --sql "$company=$sql" >&2
mono "$here/bin/Debug/net48/DexHost.exe" "127.0.0.1,$port" sa sa "$company"
