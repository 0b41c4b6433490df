#!/usr/bin/env bash
# Builds the program and its tests, starts the stand-ins the tests need (SQL Server on 1433, the
# head-office web service on 18080 with the password TorsaNoTests and its sample rows), runs
# the tests under Mono and Xvfb, and prints "N passed, N failed". Exits non-zero when a test fails.
set -uo pipefail
cd "$(dirname "$0")/.."
export LANG=en_AU.UTF-8 MONO_IOMAP=all DOTNET_CLI_TELEMETRY_OPTOUT=1
work=$(mktemp -d)
# Mono's SerialPort opens the relay-board tests' pseudo-terminals only with this config (README: RelayBoard).
sed '/dll="MonoPosixHelper"/i <dllmap dll="MonoPosixHelper" os="!windows"><dllentry dll="libc.so.6" name="set_signal" target="abs"/></dllmap>' /etc/mono/config > "$work/mono-pty.config"
export MONO_CONFIG="$work/mono-pty.config"

dotnet build tests/TorsaNo.Tests -v q -nologo || exit 1
dotnet build stubs/SqlServer -v q -nologo -o "$work/sqlserver" || exit 1
dotnet build stubs/WsTime -v q -nologo -o "$work/wstime" || exit 1

dotnet "$work/sqlserver/SqlServer.dll" --port 1433 --browser-port 0 --data "$work/data" > "$work/sqlserver.log" 2>&1 &
pids=$!
dotnet "$work/wstime/WsTime.dll" 18080 TorsaNoTests "$work/wstime.xml" > "$work/wstime.log" 2>&1 &
pids="$pids $!"
trap 'kill $pids 2>/dev/null; wait 2>/dev/null' EXIT
until grep -q "listening on TCP port" "$work/sqlserver.log"; do sleep 0.5; done
until grep -q "WsTime on port" "$work/wstime.log"; do sleep 0.5; done

runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
# A display lost to another process on the machine fails every form test: the run is then made once more.
for attempt in 1 2; do
    timeout 1200 xvfb-run -a -e "$work/xvfb.log" -s "-screen 0 1280x1024x24" mono "$runner" tests/TorsaNo.Tests/bin/Debug/TorsaNo.Tests.dll -parallel none ${TEST_FILTER:-} -xml "$work/results.xml" | tee "$work/results.txt"
    status=${PIPESTATUS[0]}
    grep -q "Could not open display" "$work/results.txt" || break
    echo "The X display could not be opened (xvfb-run logged: $(tail -3 "$work/xvfb.log" | tr '\n' ' '))"
done

total=$(grep -o 'total="[0-9]*"' "$work/results.xml" | head -1 | grep -o '[0-9]*')
failed=$(grep -o 'failed="[0-9]*"' "$work/results.xml" | head -1 | grep -o '[0-9]*')
skipped=$(grep -o 'skipped="[0-9]*"' "$work/results.xml" | head -1 | grep -o '[0-9]*')
echo "$(( ${total:-0} - ${failed:-0} - ${skipped:-0} )) passed, ${failed:-0} failed"
exit $status
