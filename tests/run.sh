#!/usr/bin/env bash
# Starts the stand-ins, loads the test data, builds and runs the tests under Xvfb.
set -eu
cd "$(dirname "$0")/.."
bash stubs/start-db.sh
bash stubs/start-printer.sh
psql -h 127.0.0.1 -p 55432 -U tanto -d tanto -q -v ON_ERROR_STOP=1 -f tests/data.sql
dotnet build tests/tests.vbproj -nologo -v q
cd tests/bin/Debug/net48
MONO_IOMAP=all xvfb-run -a -s "-screen 0 1280x1024x24" mono nunit3-console.exe tests.dll --inprocess --noresult
