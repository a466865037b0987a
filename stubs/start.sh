#!/bin/bash
# Starts the program under Mono with what Windows would give it: AppData, Temp and MONO_IOMAP=all
# (the program builds its paths with backslashes), the Windows file types (setup.sh), and the
# program's online folder (sponsors, alerts, features page, offered version) served from
# stubs/online on 127.0.0.1 by a plain static file server, with PDF_BOOKMARKS_ONLINE_URL pointing
# the program there.
set -e
here="$(cd "$(dirname "$0")" && pwd)"
root="$(dirname "$here")"
# Environment names are case-sensitive here: the program asks for AppData and Temp.
export APPDATA="${APPDATA:-$HOME/.appdata}" TEMP="${TEMP:-/tmp}" MONO_IOMAP=all
export AppData="$APPDATA" Temp="$TEMP"
port="${ONLINE_PORT:-8731}"
export PDF_BOOKMARKS_ONLINE_URL="http://127.0.0.1:$port/"
bash "$here/setup.sh"
dotnet build "$root/src/myListView.vbproj" -nologo -v q
python3 -m http.server "$port" --bind 127.0.0.1 --directory "$here/online" > /dev/null 2>&1 &
server=$!
trap 'kill $server 2> /dev/null' EXIT
mono "$root/src/bin/Debug/net48/myListView.exe"
# Reset App starts the program again; the online folder is served while that one runs too.
while pgrep -f "$root/src/bin/Debug/net48/myListView.exe" > /dev/null; do sleep 1; done
