#!/bin/bash
# Builds every part and runs the tests under Mono and Xvfb (see README). Each test class runs in a
# process of its own, so that what one area leaves behind in the program cannot reach another.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build ZenraLia.sln -nologo -v q -clp:ErrorsOnly
export MONO_IOMAP=all
export ZENRALIA_ROOT="${ZENRALIA_ROOT:-$(mktemp -d)/}"
export ZENRALIA_SERVICES_DATA="${ZENRALIA_ROOT}services"
bash install.sh
eval "$(stubs/services/start.sh 2120)"
trap 'pkill -f "ZenraLiaServices.exe 2120" || true' EXIT
RUNNER="${NUGET_PACKAGES:-$HOME/.nuget/packages}/nunit.consolerunner/3.16.3/tools/nunit3-console.exe"
PASSED=0; FAILED=0; STATUS=0
for CLASS in $(sed -n 's/^Public Class \([A-Za-z]*Tests\)$/\1/p' tests/*.vb | sort); do
    for TRY in 1 2; do
        set +e
        timeout 900 xvfb-run -a mono "$RUNNER" tests/bin/Debug/Tests.exe --noresult --labels=Before --where "class == Tests.$CLASS" > /tmp/zenralia-tests.log 2>&1
        RC=$?
        set -e
        # Mono itself sometimes dies in native code (seen: free() in libsqlite3 on closing a file):
        # a class whose process ended without a summary (or hung past 15 minutes) runs once more.
        grep -q "Test Count:" /tmp/zenralia-tests.log && break
        echo "$CLASS: the process ended without a summary (exit $RC); running the class again"
        grep -m3 -E "free\(\)|Native Crash|SIGABRT" /tmp/zenralia-tests.log || true
    done
    grep -E "^=> |^[0-9]+\) |^  (Expected|But was)|Test Count:" /tmp/zenralia-tests.log || true
    SUMMARY=$(grep -m1 "Test Count:" /tmp/zenralia-tests.log || true)
    P=$(echo "$SUMMARY" | sed -n 's/.*Passed: \([0-9]*\).*/\1/p'); F=$(echo "$SUMMARY" | sed -n 's/.*Failed: \([0-9]*\).*/\1/p')
    if [ -z "$SUMMARY" ]; then echo "$CLASS: the test run ended without a summary (exit $RC)"; tail -40 /tmp/zenralia-tests.log; F=1; fi
    PASSED=$((PASSED + ${P:-0})); FAILED=$((FAILED + ${F:-0}))
    [ "$RC" -eq 0 ] || STATUS=1
done
echo "Tests: $PASSED passed, $FAILED failed"
exit $STATUS
