#!/usr/bin/env bash
# Starts the stand-in translation server and the program pointed at it through http_proxy.
# Usage: start.sh [file]   (QTM_PORT sets the server's port, 8765 by default)
cd "$(dirname "$0")"
port=${QTM_PORT:-8765}
mono stubs/TransServer/bin/Debug/net48/TransServer.exe "$port" &
server=$!
trap 'kill $server' EXIT
run=()
[ -n "${DISPLAY:-}" ] || run=(xvfb-run -a)
http_proxy=http://127.0.0.1:$port MONO_IOMAP=all "${run[@]}" mono src/bin/Debug/net48/QuickTransMobile.exe "$@"
