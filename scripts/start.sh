#!/usr/bin/env bash
# Starts the bank-reconciliation program (001) on the SQL Server stand-in.
#
#   bash scripts/start.sh [--port N] [--data DIR] [--login USER:PASSWORD]... [--company DB]... [FILE.sql]...
#
# Builds 001 and the stand-in if needed, starts the stand-in (scripts/sqlserver.sh) with the ERP's
# tables, the product's schema and the given .sql files of your own data, then runs the program under
# Mono. Every database a .sql file selects with USE (other than DYNAMICS and master) is made a company
# database first, so its schema is there before the file runs; --company adds more. Defaults: port
# 14330, a fresh data folder .data/start, login sa:sa, company TWO when none is named. The program's
# login offers 127.0.0.1,14330 as the server
# (its setting EzBankRecLastDSN) until another is typed and saved. The stand-in stops when the program ends.
set -euo pipefail
root="$(cd "$(dirname "$0")/.." && pwd)"
port=14330; data="$root/.data/start"; logins=(); companies=(); files=()
while [ $# -gt 0 ]; do
    case "$1" in
        --port) port="$2"; shift 2 ;;
        --data) data="$(realpath -m "$2")"; shift 2 ;;
        --login) logins+=("$2"); shift 2 ;;
        --company) companies+=("$2"); shift 2 ;;
        *) files+=("$(cd "$(dirname "$1")" && pwd)/$(basename "$1")"); shift ;;
    esac
done
for f in ${files[@]+"${files[@]}"}; do
    for db in $(sed -n 's/^[[:space:]]*[Uu][Ss][Ee][[:space:]]\+\[\?\([A-Za-z0-9_]\+\)\]\?.*/\1/p' "$f"); do
        case "${db^^}" in DYNAMICS|MASTER) ;; *) [[ " ${companies[*]-} " == *" ${db^^} "* ]] || companies+=("${db^^}") ;; esac
    done
done
[ ${#companies[@]} -gt 0 ] || companies=(TWO)
[ ${#logins[@]} -gt 0 ] || logins=(sa:sa)

exe="$root/001_BankReconciliation/src/bin/Debug/net48/BankReconciliation.exe"
dotnet build "$root/001_BankReconciliation/src/BankReconciliation.vbproj" -nologo -v q >&2
dotnet build "$root/stubs/SqlServer/SqlServer.csproj" -nologo -v q >&2

args=(--port "$port" --data "$data")
for l in "${logins[@]}"; do args+=(--login "$l"); done
for c in "${companies[@]}"; do args+=(--company "$c"); done
for f in ${files[@]+"${files[@]}"}; do args+=(--sql "$f"); done
rm -rf "$data"
bash "$root/scripts/sqlserver.sh" start "${args[@]}"
trap 'bash "$root/scripts/sqlserver.sh" stop --data "$data"' EXIT

echo "Log in to server 127.0.0.1,$port, system database DYNAMICS, as ${logins[0]%%:*} (password ${logins[0]#*:}); companies: ${companies[*]}" >&2
cd "$(dirname "$exe")"
# The ERP's amounts and dates read as in the US unless the machine names a culture of its own.
case "${LANG:-C}" in C|C.*|POSIX) export LANG=en_US.UTF-8 ;; esac
# A machine without a display runs the program on a virtual one.
if [ -n "${DISPLAY:-}" ]; then MONO_IOMAP=all mono "$exe"; else MONO_IOMAP=all xvfb-run -a mono "$exe"; fi
