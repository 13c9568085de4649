#!/bin/bash
# Builds the program, its tests and the SQL Server stand-in, starts the stand-in on loopback with a
# new data folder, and runs all tests under Xvfb.
set -eo pipefail
cd "$(dirname "$0")"
dotnet build stubs/SqlServerStandIn -c Release -nologo -v q
port=${STANDIN_PORT:-14331}
data=$(mktemp -d)
export STANDIN_SERVER="127.0.0.1,$port" STANDIN_SA_PASSWORD="Test#$RANDOM$RANDOM"
dotnet stubs/SqlServerStandIn/bin/Release/net10.0/SqlServerStandIn.dll "$port" "$data" "$STANDIN_SA_PASSWORD" &
standin=$!
# Xvfb on a display of its own choice, without an auth cookie (other hosts are refused); it writes the
# number when it is ready. The tests take the first way to it that an X client (xdpyinfo) gets through:
# its socket, else loopback TCP.
Xvfb -displayfd 3 -listen tcp -screen 0 1280x1024x24 3>"$data/display" 2>"$data/xvfb.log" &
xvfb=$!
trap 'kill $standin $xvfb; rm -rf "$data"' EXIT
until (exec 3<>/dev/tcp/127.0.0.1/$port) 2>/dev/null; do kill -0 $standin; sleep 0.2; done
until [ -s "$data/display" ]; do kill -0 $xvfb || { cat "$data/xvfb.log"; exit 1; }; sleep 0.2; done
n=$(cat "$data/display")
for DISPLAY in :$n 127.0.0.1:$n; do xdpyinfo -display $DISPLAY > /dev/null 2>> "$data/xvfb.log" && break; DISPLAY=; done
[ -n "$DISPLAY" ] || { echo "No X client got through to Xvfb:"; cat "$data/xvfb.log"; exit 1; }
export DISPLAY
rc=0
dotnet test tests -c Release "$@" | tee "$data/test.log" || rc=$?
[ $rc = 0 ] || { kill -0 $xvfb || echo "Xvfb has ended."; echo "Xvfb on $DISPLAY said:"; cat "$data/xvfb.log"; }
sed -n 's/.*Failed: *\([0-9]*\), Passed: *\([0-9]*\).*/tests: \2 passed, \1 failed/p' "$data/test.log"
exit $rc
