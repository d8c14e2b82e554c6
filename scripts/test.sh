#!/usr/bin/env bash
# Builds GarveLin and its tests, starts PostgreSQL and runs the tests under Xvfb with a registry of their own.
set -e
cd "$(dirname "$0")/.."
export GARVELIN_PGPORT="${GARVELIN_PGPORT:-5432}"
scripts/pg.sh "$GARVELIN_PGPORT"
dotnet build tests/GarveLin.Tests/GarveLin.Tests.vbproj -nologo -v q
export MONO_IOMAP=all MONO_WINFORMS_XIM_STYLE=disabled FONTCONFIG_FILE="$PWD/src/fonts.conf"
RUNNER="$(ls -d ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48)/xunit.console.exe"
export HOME="$(mktemp -d)"   # Mono keeps the registry under ~/.mono: each run gets its own
timeout 1800 xvfb-run -a -s "-screen 0 1280x900x24" mono "$RUNNER" tests/GarveLin.Tests/bin/Debug/net48/GarveLin.Tests.dll -parallel none -noappdomain "$@"
