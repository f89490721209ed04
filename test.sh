#!/bin/bash
# Builds every part and runs the tests under Mono and Xvfb (see README).
set -euo pipefail
cd "$(dirname "$0")"
dotnet build ZenraLia.sln -nologo -v q -clp:ErrorsOnly
export MONO_IOMAP=all
export ZENRALIA_ROOT="${ZENRALIA_ROOT:-$(mktemp -d)/}"
export ZENRALIA_SERVICES_DATA="${ZENRALIA_ROOT}services"
eval "$(stubs/services/start.sh 2120)"
trap 'pkill -f "ZenraLiaServices.exe 2120" || true' EXIT
RUNNER="${NUGET_PACKAGES:-$HOME/.nuget/packages}/nunit.consolerunner/3.16.3/tools/nunit3-console.exe"
set +e
timeout 3600 xvfb-run -a mono "$RUNNER" tests/bin/Debug/Tests.exe --noresult --labels=Before 2>&1 | tee /tmp/zenralia-tests.log
STATUS=${PIPESTATUS[0]}
set -e
SUMMARY=$(grep -m1 "Test Count:" /tmp/zenralia-tests.log || true)
PASSED=$(echo "$SUMMARY" | sed -n 's/.*Passed: \([0-9]*\).*/\1/p')
FAILED=$(echo "$SUMMARY" | sed -n 's/.*Failed: \([0-9]*\).*/\1/p')
echo "Tests: ${PASSED:-0} passed, ${FAILED:-0} failed"
exit $STATUS
