#!/usr/bin/env bash
# Builds everything, starts the stand-ins (SQL Server on MariaDB, the CRM API) and a display, runs all tests under Mono.
set -uo pipefail
cd "$(dirname "$0")/.."
export MONO_IOMAP=all
dotnet build TelmeTia.sln -nologo -v q 2>&1 | grep -E " error |Build succeeded|FAILED" | sort -u
[ "${PIPESTATUS[0]}" -eq 0 ] || { echo "0 passed, 1 failed"; exit 1; }

export TELMETIA_TEST_DIR="${TELMETIA_TEST_DIR:-/tmp/telmetia-test}"
mkdir -p "$TELMETIA_TEST_DIR"
# What this run starts, it stops at the end.
STARTED=""
trap 'kill $STARTED 2>/dev/null; bash stubs/SqlServer/stop.sh' EXIT
if [ -z "${DISPLAY:-}" ]; then
  Xvfb :99 -screen 0 1280x1024x24 >/dev/null 2>&1 &
  STARTED="$STARTED $!"
  export DISPLAY=:99
fi
bash stubs/SqlServer/start.sh >"$TELMETIA_TEST_DIR/sqlserver-start.log" 2>&1 || { cat "$TELMETIA_TEST_DIR/sqlserver-start.log"; echo "0 passed, 1 failed"; exit 1; }
CRM_PORT="${TELMETIA_CRM_PORT:-18080}"
sed -i "s#127.0.0.1:[0-9]*/api/v3#127.0.0.1:$CRM_PORT/api/v3#" tests/bin/Debug/net48/TelmeTia.Tests.exe.config
cp stubs/CrmApi/data.json "$TELMETIA_TEST_DIR/crm.json"
mono stubs/CrmApi/bin/Debug/net48/CrmApi.exe "$CRM_PORT" "$TELMETIA_TEST_DIR/crm.json" >"$TELMETIA_TEST_DIR/crm.log" 2>&1 &
STARTED="$STARTED $!"
for i in $(seq 1 60); do (exec 3<>"/dev/tcp/127.0.0.1/$CRM_PORT") 2>/dev/null && break; sleep 0.5; done

RUNNER=$(find "${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48" -name xunit.console.exe | head -1)
# No app domain: Mono has been seen to hang unloading it after the last test. Should Mono's own shutdown hang after the
# summary is out, the runner is stopped a minute later; the whole run stops after an hour.
LOG="$TELMETIA_TEST_DIR/xunit.log"
mono "$RUNNER" tests/bin/Debug/net48/TelmeTia.Tests.exe -noappdomain -parallel none "$@" >"$LOG" 2>&1 &
RUNNER_PID=$!
for i in $(seq 1 3600); do
  kill -0 $RUNNER_PID 2>/dev/null || break
  [ -z "${SUMMARY_AT:-}" ] && grep -qE "Total: [0-9]+" "$LOG" && SUMMARY_AT=$i
  [ -n "${SUMMARY_AT:-}" ] && [ $((i - SUMMARY_AT)) -ge 60 ] && break
  sleep 1
done
if kill -0 $RUNNER_PID 2>/dev/null; then kill -9 $RUNNER_PID; STATUS=0; else wait $RUNNER_PID; STATUS=$?; fi
cat "$LOG"
SUMMARY=$(grep -E "Total: [0-9]+" "$LOG" | tail -1)
TOTAL=$(sed -E 's/.*Total: ([0-9]+).*/\1/' <<<"$SUMMARY"); FAILED=$(sed -E 's/.*Failed: ([0-9]+).*/\1/' <<<"$SUMMARY")
ERRORS=$(sed -E 's/.*Errors: ([0-9]+).*/\1/' <<<"$SUMMARY"); SKIPPED=$(sed -E 's/.*Skipped: ([0-9]+).*/\1/' <<<"$SUMMARY")
if [ -z "$SUMMARY" ]; then echo "0 passed, 1 failed"; exit 1; fi
echo "$((TOTAL - FAILED - SKIPPED)) passed, $((FAILED + ERRORS)) failed"
[ "$STATUS" -eq 0 ] && [ "$FAILED" -eq 0 ] && [ "$ERRORS" -eq 0 ]
