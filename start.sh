#!/usr/bin/env bash
# Builds GarveLin, starts its PostgreSQL cluster and runs the program (under Xvfb without a display).
set -e
cd "$(dirname "$0")"
scripts/pg.sh "${GARVELIN_PGPORT:-5432}"
dotnet build src/GarveLin.vbproj -nologo -v q
export MONO_IOMAP=all MONO_WINFORMS_XIM_STYLE=disabled FONTCONFIG_FILE="$PWD/src/fonts.conf"
if [ -z "$DISPLAY" ]; then
  exec xvfb-run -a -s "-screen 0 1280x900x24" mono src/bin/Debug/net48/GarveLin.exe
else
  exec mono src/bin/Debug/net48/GarveLin.exe
fi
