#!/bin/sh
# Starts the program against the stand-ins: builds it and the quote stand-in, starts the stand-in
# on 127.0.0.1:$PORT (8642 unless set), then runs App.exe in its build folder with http_proxy
# pointing at the stand-in.
set -e
top=$(cd "$(dirname "$0")/.." && pwd)
port=${PORT:-8642}
dotnet build -v q "$top/stubs/QuoteServer.vbproj" >/dev/null
dotnet build -v q "$top/src/App.vbproj" >/dev/null
mono "$top/stubs/bin/Debug/net48/QuoteServer.exe" "$port" &
trap "kill $!" EXIT
sleep 1
cd "$top/src/bin/Debug/net48"
http_proxy=http://127.0.0.1:$port mono App.exe
