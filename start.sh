#!/usr/bin/env bash
# Starts iTunesWatcher here: builds it and the user32 stand-in, then runs it under Mono on an X
# display. With no X server on $DISPLAY (default :1) it starts Xvfb, a window manager (openbox)
# and a notification area (trayer) for the tray icon, and stops them when the program ends.
set -e
cd "$(dirname "$0")"
gcc -shared -fPIC -o stubs/libuser32.so stubs/user32.c -lX11
dotnet build -nologo -v q src/iTunesWatcher.vbproj
export DISPLAY=${DISPLAY:-:1}
if ! xdpyinfo >/dev/null 2>&1; then
    trap 'kill $(jobs -p) 2>/dev/null' EXIT
    Xvfb "$DISPLAY" -screen 0 1280x800x24 -nolisten tcp >/dev/null 2>&1 &
    for _ in $(seq 50); do xdpyinfo >/dev/null 2>&1 && break; sleep 0.2; done
    openbox >/dev/null 2>&1 &
    trayer --edge bottom --align right --widthtype request --height 24 >/dev/null 2>&1 &
    sleep 1
fi
LD_LIBRARY_PATH="$PWD/stubs" mono src/bin/Debug/net48/iTunesWatcher.exe
