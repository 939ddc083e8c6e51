#!/usr/bin/env bash
# Builds the site, starts it on a fresh sample database (serve.sh) and runs the tests against it.
set -euo pipefail
cd "$(dirname "$0")"
export SAMM_PORT=${SAMM_PORT:-8080}
rm -f src/App_Data/samm.db; mkdir -p run
./serve.sh > run/serve.log 2>&1 &
trap 'kill $! 2>/dev/null; wait $! 2>/dev/null || true' EXIT
for i in $(seq 60); do curl -s -o /dev/null "http://127.0.0.1:$SAMM_PORT/" && break; sleep 1; done
dotnet test tests/samm_mobile.Tests.vbproj -nologo
