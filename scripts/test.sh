#!/bin/bash
# Builds everything, starts the program (database, FastCGI, nginx) and runs the tests.
set -e
ROOT="$(cd "$(dirname "$0")/.." && pwd)"
bash "$ROOT/scripts/db.sh" reset
bash "$ROOT/scripts/start.sh"
export SAMM_URL="http://127.0.0.1:${SAMM_HTTP_PORT:-8061}"
dotnet test "$ROOT/tests/tests.vbproj" -nologo
