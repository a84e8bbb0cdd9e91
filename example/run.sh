#!/bin/bash
# Installs what is missing, starts the throwaway database with the sample rows, builds the start
# and opens the receipt-details form (in a virtual X display when none is set).
set -e
cd "$(dirname "$0")/.."
bash install.sh
export PGPORT=${PGPORT:-55432} MONO_IOMAP=all
export HMDSN="Host=127.0.0.1;Port=$PGPORT;Username=postgres;Database=postgres"
bash stubs/pgstart.sh example/sample.sql
dotnet build example/HMStart.vbproj -nologo -v q
if [ -n "$DISPLAY" ]; then
    mono example/bin/Debug/net48/HMStart.exe
else
    xvfb-run -a bash -c "openbox >/dev/null 2>&1 & mono example/bin/Debug/net48/HMStart.exe"
fi
