#!/usr/bin/env bash
# Builds the program, its stand-ins and the tests, starts what the tests need (Xvfb, the SQL Server
# stand-in) and runs the tests under Mono; prints "N passed, N failed".
set -uo pipefail
cd "$(dirname "$0")/.."
export MONO_IOMAP=all
if [ -z "${DISPLAY:-}" ]; then
  export DISPLAY=:99
  if ! pgrep -f "Xvfb :99" >/dev/null; then
    Xvfb :99 -screen 0 1280x1024x24 >/dev/null 2>&1 &
    for _ in $(seq 50); do [ -S /tmp/.X11-unix/X99 ] && break; sleep 0.2; done
    openbox >/dev/null 2>&1 & sleep 1
  fi
fi
[ -f stubs/SqlServer/start.sh ] && { bash stubs/SqlServer/start.sh >/tmp/payroll-sqlserver-start.log 2>&1 || { cat /tmp/payroll-sqlserver-start.log; exit 1; }; }
bash stubs/printer/start.sh || exit 1
dotnet build tests/PayrollDirectDeposit.Tests.vbproj -nologo -v q -clp:ErrorsOnly || exit 1
packages=$(dotnet nuget locals global-packages -l | sed 's/^[^:]*: *//')
out=$(mktemp)
timeout 1200 mono "$packages/nunit.consolerunner/3.16.3/tools/nunit3-console.exe" tests/bin/Debug/net48/PayrollDirectDeposit.Tests.dll \
  --inprocess --noresult --labels=Before "$@" | tee "$out"
summary=$(grep -m1 "Test Count:" "$out")
passed=$(sed -n 's/.*Passed: \([0-9]*\).*/\1/p' <<<"$summary")
failed=$(sed -n 's/.*Failed: \([0-9]*\).*/\1/p' <<<"$summary")
rm -f "$out"
echo "${passed:-0} passed, ${failed:-1} failed"
[ -n "$summary" ] && [ "${failed:-1}" = 0 ] && [ "${passed:-0}" -gt 0 ]
