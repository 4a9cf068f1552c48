#!/bin/bash
# Starts the program under Mono on the display in $DISPLAY, with the stand-in server
# (stubs/server) beside it on 127.0.0.1. Builds both first when they are not built yet.
cd "$(dirname "$0")"
export LANG=C.UTF-8 MONO_IOMAP=all
PORT=${STUB_PORT:-8089}
[ -f src/bin/Debug/net48/AutoBlog.exe ] || dotnet build -v q src/AutoBlog.vbproj || exit 1
[ -f stubs/server/bin/Debug/net48/StubServer.exe ] || dotnet build -v q stubs/server/StubServer.vbproj || exit 1
if ! (exec 3<>/dev/tcp/127.0.0.1/$PORT) 2>/dev/null; then
    mono stubs/server/bin/Debug/net48/StubServer.exe --port "$PORT" > /tmp/stubserver.log 2>&1 &
    STUB_PID=$!
    trap 'kill $STUB_PID 2>/dev/null' EXIT
    sleep 1
fi
# The blog and search hosts named in the data are reached through the stand-in.
export http_proxy=http://127.0.0.1:$PORT no_proxy=
# The browser stand-in (IExplore) for links in the editor.
export PATH="$PWD/stubs/bin:$PATH"
mono src/bin/Debug/net48/AutoBlog.exe "$@"
