#!/bin/bash
# Installs what is missing, starts the throwaway database, builds and runs the tests under Mono in
# a virtual X display with a window manager (Enter-as-Tab needs an active window).
set -eo pipefail
cd "$(dirname "$0")/.."
bash install.sh
export PGPORT=${PGPORT:-55432} MONO_IOMAP=all
export HMDSN="Host=127.0.0.1;Port=$PGPORT;Username=postgres;Database=postgres"
bash stubs/pgstart.sh
trap 'bash stubs/pgstart.sh stop' EXIT
dotnet build tests/MODHMVIEWRECD.Tests.vbproj -nologo -v q
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
xvfb-run -a bash -c "openbox >/dev/null 2>&1 & sleep 1; mono $runner tests/bin/Debug/net48/MODHMVIEWRECD.Tests.dll -parallel none -noshadow" | tee /tmp/hm-tests.log
# The summary again as the plain line that any reader of the run takes.
awk '/Total:/ { gsub(",", ""); print $3-$5-$7-$9 " passed, " $5+$7 " failed, " $9 " skipped" }' /tmp/hm-tests.log
