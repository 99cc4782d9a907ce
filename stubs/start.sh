#!/usr/bin/env bash
# The README's start command: starts the stand-ins on this machine (the SQL Server stand-in on
# 127.0.0.1,1433, the server on 2002 for clients and 2000 for terminals, one door controller with
# terminal ID 1) and then the client, with the default settings file, on $DISPLAY or, without one,
# on an Xvfb display of its own. Logon: user "system", empty password. Closing the client stops all.
# Lines typed into the door controller (see `mono stubs/Terminal/bin/Debug/net48/Terminal.exe --help`)
# go to $RUN/terminal.in, for example: echo "swipe 1 12345678" > /tmp/lorrilor-run/terminal.in
set -euo pipefail
cd "$(dirname "$0")/.."
RUN=${LORRILOR_RUN:-${TMPDIR:-/tmp}/lorrilor-run}
mkdir -p "$RUN"
export MONO_IOMAP=all

for p in stubs/SqlServer stubs/Server stubs/Terminal Lorrilor/src; do
  dotnet build "$p" -nologo -v q >"$RUN/build.log" 2>&1 || { cat "$RUN/build.log"; exit 1; }
done
BIN=Lorrilor/src/bin/Debug/net48
# The client writes its settings back beside itself: each start begins from the default file.
cp Pub/src/LorrilorSetting.xml "$BIN/"

pids=()
cleanup() { for p in "${pids[@]}"; do kill "$p" 2>/dev/null || true; done; }
trap cleanup EXIT

wait_port() { # port seconds
  for _ in $(seq "$2"); do (exec 3<>"/dev/tcp/127.0.0.1/$1") 2>/dev/null && return 0; sleep 1; done
  echo "nothing listens on 127.0.0.1:$1" >&2; return 1
}

mono stubs/SqlServer/bin/Debug/net48/SqlServer.exe 1433 "$RUN/data" >"$RUN/sqlserver.log" 2>&1 &
pids+=($!)
wait_port 1433 30

mono stubs/Server/bin/Debug/net48/Server.exe >"$RUN/server.log" 2>&1 &
pids+=($!)
wait_port 2002 30
# The server brings the database to the schema (and the default account) at start.
for _ in $(seq 60); do grep -q "database" "$RUN/server.log" && break; sleep 1; done
cat "$RUN/server.log"

rm -f "$RUN/terminal.in"; mkfifo "$RUN/terminal.in"
exec 4<>"$RUN/terminal.in"
mono stubs/Terminal/bin/Debug/net48/Terminal.exe 127.0.0.1 2000 1 <&4 >"$RUN/terminal.log" 2>&1 &
pids+=($!)

if [ -z "${DISPLAY:-}" ]; then
  Xvfb :${XVFB_DISPLAY:-99} -screen 0 1280x800x24 -nolisten tcp >"$RUN/xvfb.log" 2>&1 &
  pids+=($!)
  export DISPLAY=:${XVFB_DISPLAY:-99}
  sleep 1
  echo "Client on Xvfb display $DISPLAY (look at it with: DISPLAY=$DISPLAY import -window root shot.png)"
fi

cd "$BIN"
mono Lorrilor.exe
