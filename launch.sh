#!/usr/bin/env bash
# Opens one screen the way the host program does: bash launch.sh frmUsers [en|ar] [login]
set -e
cd "$(dirname "$0")"
exe=Launcher/bin/Release/net48/Launcher.exe
[ -f "$exe" ] || dotnet build Launcher -c Release -v q -nologo
bash scripts/sqlserver.sh
MONO_IOMAP=all exec mono "$exe" "$@"
