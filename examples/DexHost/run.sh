#!/usr/bin/env bash
# Plays the ERP for 001's add-in face: DexHost asks DexBridge.helpVersion and prints the version.
set -euo pipefail
here="$(cd "$(dirname "$0")" && pwd)"
dotnet build "$here/DexHost.vbproj" -nologo -v q >&2
mono "$here/bin/Debug/net48/DexHost.exe"
