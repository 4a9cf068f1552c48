#!/bin/bash
# Builds the program, the stand-ins and the tests, and runs the tests under a virtual display.
cd "$(dirname "$0")"
export LANG=C.UTF-8 MONO_IOMAP=all
exec xvfb-run -a -s "-screen 0 1600x1200x24" dotnet test tests/AutoBlog.Tests.vbproj "$@"
