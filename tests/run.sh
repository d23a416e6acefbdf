#!/usr/bin/env bash
# Builds the program and its tests, runs the tests under mono and Xvfb, and ends with "N passed, N failed".
set -o pipefail
cd "$(dirname "$0")/.." || exit 1
dotnet build tests/down.Tests/down.Tests.vbproj -nologo -v q || exit 1
dotnet build stubs/Server/Server.vbproj -nologo -v q || exit 1
# The stand-in for the maker's server, on this machine, where the shipped settings point.
data=$(mktemp -d)
mono stubs/Server/bin/Debug/net48/Server.exe 8765 "$data" > "$data/server.log" 2>&1 &
server=$!
trap 'kill $server 2>/dev/null' EXIT
for i in $(seq 1 50); do (echo > /dev/tcp/127.0.0.1/8765) 2>/dev/null && break; sleep 0.2; done
export DOWN_SERVER_DATA="$data"
# The runner is copied beside the tests so that Application.StartupPath is the program's folder,
# where its settings file lies.
out=tests/down.Tests/bin/Debug/net48
cp "$(dotnet nuget locals global-packages -l | sed 's/^[^:]*: //')"xunit.runner.console/2.9.3/tools/net48/* "$out"/
export MONO_IOMAP=all
xvfb-run -a mono "$out/xunit.console.exe" "$out/down.Tests.dll" -noshadow -parallel none | tee /tmp/down-tests.log
rc=$?
summary=$(grep -o 'Total: [0-9]*, Errors: [0-9]*, Failed: [0-9]*' /tmp/down-tests.log | tail -1)
total=$(echo "$summary" | sed -E 's/Total: ([0-9]*).*/\1/'); errors=$(echo "$summary" | sed -E 's/.*Errors: ([0-9]*).*/\1/'); failed=$(echo "$summary" | sed -E 's/.*Failed: ([0-9]*)/\1/')
echo "$(( ${total:-0} - ${failed:-0} )) passed, $(( ${failed:-0} + ${errors:-0} )) failed"
[ -n "$summary" ] && [ "$rc" -eq 0 ]
