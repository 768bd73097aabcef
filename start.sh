#!/usr/bin/env bash
# Starts the program: builds it, starts the server stand-in on 127.0.0.1 (port BFONLINE_PORT, default 5080),
# points the program at it through its own setting (bfonlineserver.txt in its user data folder) and runs it
# under Mono on the display that DISPLAY names. The stand-in stops when the program ends.
set -e
cd "$(dirname "$0")"
port=${BFONLINE_PORT:-5080}
dotnet build BatchFlow.sln -nologo -v q -clp:ErrorsOnly
dotnet stubs/BFOnlineServer/bin/Debug/net10.0/BFOnlineServer.dll --urls "http://127.0.0.1:$port" &
server=$!
# A desktop has a window manager, a bare X server (Xvfb) has none: without one no window gets a frame or
# maximises. openbox, where installed, runs for the program's run; it exits at once if the display has one.
wm=
if command -v openbox >/dev/null; then openbox >/dev/null 2>&1 & wm=$!; fi
program=
trap 'kill $server $wm 2>/dev/null; [ -z "$program" ] || kill -- -$program 2>/dev/null' EXIT
until curl -s -o /dev/null "http://127.0.0.1:$port/"; do sleep 0.5; done
settings=~/.local/share/BFOnline/BFOnline/1.0.0.0
mkdir -p "$settings"
printf 'http://127.0.0.1:%s\r\n1\r\n' "$port" > "$settings/bfonlineserver.txt"
cd 010_SyveZaBatchFlow4Interface/src/bin/Debug
# The program runs in a process group of its own; after an update (Help > Update) it starts itself again
# in that group, so the stand-in keeps running until the group's last process ends.
MONO_IOMAP=all setsid mono BFOnline.exe &
program=$!
wait $program || true
while kill -0 -- -$program 2>/dev/null; do sleep 1; done
