#!/usr/bin/env bash
# Installs what is missing, builds, starts PostgreSQL and the site (scripts/start.sh), then runs
# the tests against them and closes with a line "N passed, N failed".
set -euo pipefail
cd "$(dirname "$0")/.."
SITE_URL=$(bash scripts/start.sh | tail -n 1)
export SITE_URL
status=0
dotnet test tests/App.Tests.vbproj 2>&1 | tee .run/test.log || status=$?
summary=$(grep -E "(Passed|Failed)! +- " .run/test.log | tail -n 1)
echo "$(sed -E 's/.*Passed: +([0-9]+).*/\1/' <<<"$summary") passed, $(sed -E 's/.*Failed: +([0-9]+),.*/\1/' <<<"$summary") failed"
exit $status
