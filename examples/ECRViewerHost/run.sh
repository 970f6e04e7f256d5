#!/usr/bin/env bash
# Runs the ECRViewer2010 example: builds ECRViewerHost and the SMTP sink, starts the SQL Server stand-in
# on 127.0.0.1:14331 with a fresh database (schema + seed-system.sql + seed-company.sql), the SMTP sink on
# 127.0.0.1:2525, and the host with the Outlook and printer stand-ins' folders set. Everything the run
# writes lands in examples/ECRViewerHost/ecr-out/.
set -euo pipefail
here="$(cd "$(dirname "$0")" && pwd)"; root="$(cd "$here/../.." && pwd)"
out="$here/ecr-out"; rm -rf "$out"; mkdir -p "$out"
dotnet build "$here/ECRViewerHost.vbproj" -nologo -v q >/dev/null
dotnet build "$root/examples/SmtpSink/SmtpSink.vbproj" -nologo -v q >/dev/null
bash "$root/scripts/sqlserver.sh" start --port 14331 --data "$out/db" --login sa:ecr-demo --company TWO \
    --sql "$here/seed-system.sql" --sql "$here/seed-company.sql"
mono "$root/examples/SmtpSink/bin/Debug/net48/SmtpSink.exe" 2525 "$out/smtp" & sink=$!
trap 'kill $sink 2>/dev/null; bash "$root/scripts/sqlserver.sh" stop --data "$out/db"' EXIT
bin="$here/bin/Debug/net48"
cd "$bin" && OUTLOOK_MAIL_DIR="$out/outlook" CRYSTAL_PRINT_DIR="$out/printer" mono ECRViewerHost.exe
echo "Exports, saved report and e-mail log: $out"
echo "SMTP sink: $out/smtp   Outlook: $out/outlook   printer: $out/printer"
