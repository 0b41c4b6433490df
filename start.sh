#!/usr/bin/env bash
# Starts TorsaNo in one mode with the stand-ins that mode needs, and stops them when it ends.
#   ./start.sh BackEnd | Operator | Entrance
# Needs an X display (DISPLAY set, or run it under xvfb-run). Databases stay in stubs/SqlServer/data.
set -uo pipefail
mode=${1:-BackEnd}
cd "$(dirname "$0")"
export LANG=en_AU.UTF-8 MONO_IOMAP=all DOTNET_CLI_TELEMETRY_OPTOUT=1
run=${TMPDIR:-/tmp}/torsano-run
app=src/bin/Debug
mkdir -p "$run"
pids=""
trap 'kill $pids 2>/dev/null; wait 2>/dev/null' EXIT

dotnet build src -v q -nologo || exit 1

# Sets an appSettings key of the program's config.
setting() {
    if grep -q "key=\"$1\"" "$app/TorsaNo.exe.config"; then
        sed -i "s|<add key=\"$1\"[^>]*/>|<add key=\"$1\" value=\"$2\" />|" "$app/TorsaNo.exe.config"
    else
        sed -i "s|</appSettings>|  <add key=\"$1\" value=\"$2\" />\n  </appSettings>|" "$app/TorsaNo.exe.config"
    fi
}

# SQL Server stand-in on 1433, with its browser on UDP 1434 so the first run reaches <machine>\CYROFEN.
dotnet build stubs/SqlServer -v q -nologo -o "$run/sqlserver" || exit 1
if [ "${SAMPLE:-}" = 1 ]; then
    dotnet "$run/sqlserver/SqlServer.dll" --data stubs/SqlServer/data --load TorsaNo "src/SQL Scripts/SampleData.sql" || exit 1
fi
if ! (exec 3<>/dev/tcp/127.0.0.1/1433) 2>/dev/null; then
    dotnet "$run/sqlserver/SqlServer.dll" --data stubs/SqlServer/data > "$run/sqlserver.log" 2>&1 &
    pids="$pids $!"
    until grep -q "listening on TCP port" "$run/sqlserver.log"; do sleep 0.5; done
fi

setting Mode "$mode"
case "$mode" in
    BackEnd)
        # The head-office web service that Synchronise calls, with its sample rows.
        dotnet build stubs/WsTime -v q -nologo -o "$run/wstime" || exit 1
        dotnet "$run/wstime/WsTime.dll" 18080 TorsaNo "$run/wstime.xml" > "$run/wstime.log" 2>&1 &
        pids="$pids $!"
        ;;
    Operator|Entrance)
        # The finger presented to the scanner is the text of this file; the relay board sits on
        # one end of a pseudo-terminal pair, the program on the other (under /dev when it can be,
        # so that Serial Board Setup lists it).
        touch "$run/scan"
        setting BioScanFile "$run/scan"
        port=/dev/ttyUSB9
        [ -w /dev ] || port="$run/ttyRelayApp"
        socat pty,raw,echo=0,link="$run/ttyRelayBoard" pty,raw,echo=0,link="$port" &
        pids="$pids $!"
        sleep 1
        dotnet build stubs/RelayBoard -v q -nologo -o "$run/relayboard" || exit 1
        dotnet "$run/relayboard/RelayBoard.dll" "$run/ttyRelayBoard" &
        pids="$pids $!"
        setting RelayPortName "$port"
        for kv in RelayBaudRate=9600 RelayDatabit=8 RelayStopBit=1 RelayHandshake=None RelayParity=None RelayEnable=True; do
            grep -q "key=\"${kv%%=*}\"" "$app/TorsaNo.exe.config" || setting "${kv%%=*}" "${kv#*=}"
        done
        sed '/dll="MonoPosixHelper"/i <dllmap dll="MonoPosixHelper" os="!windows"><dllentry dll="libc.so.6" name="set_signal" target="abs"/></dllmap>' /etc/mono/config > "$run/mono-pty.config"
        export MONO_CONFIG="$run/mono-pty.config"
        echo "Present a finger: echo <finger id> > $run/scan"
        ;;
esac

(cd "$app" && mono TorsaNo.exe)
# Restart (on the restart screen) goes on in a new process: the stand-ins stay until it ends too.
while pgrep -f "mono .*TorsaNo\.exe$" > /dev/null; do sleep 2; done
