#!/usr/bin/env bash
# ./run.sh start [会社CD] [Sort]  builds, starts the SQL Server stand-in with the sample data and shows the example
# ./run.sh test                   builds, starts the stand-in and, when DISPLAY is unset, Xvfb with a window
#                                 manager (the dialog must become active for keys), and runs the tests
set -eu
cd "$(dirname "$0")"
port=${STANDIN_PORT:-14330}
pids=()
trap 'kill "${pids[@]}" 2>/dev/null || true' EXIT
dotnet build -nologo -v q stubs/SqlServerStandIn/SqlServerStandIn.vbproj
mono stubs/SqlServerStandIn/bin/Debug/net48/SqlServerStandIn.exe "$port" src/schema.sql example/sample.sql &
pids+=($!)
until (exec 3<>"/dev/tcp/127.0.0.1/$port") 2>/dev/null; do kill -0 "${pids[0]}"; sleep 0.2; done
export PELNOTRA_CONNECTION="Data Source=127.0.0.1,$port;User ID=sa;Password=standin"
if [ "${1:-start}" = test ]; then
  if [ -z "${DISPLAY:-}" ]; then
    Xvfb :97 -screen 0 1280x800x24 & pids+=($!)
    export DISPLAY=:97
    until xdotool getdisplaygeometry >/dev/null 2>&1; do sleep 0.2; done
    openbox 2>/dev/null & pids+=($!)
  fi
  dotnet test -nologo tests/PelnotraDialog.Tests.vbproj
else
  dotnet build -nologo -v q example/Example.vbproj
  mono example/bin/Debug/net48/Example.exe "$PELNOTRA_CONNECTION" "${2:-1}" "${3:-0}"
fi
