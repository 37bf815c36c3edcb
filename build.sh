#!/bin/bash
# Builds everything: the Windows DLL stand-in (gcc) and every project that tests/Tests.vbproj
# references (the parts, the stand-ins in stubs/ and the tests), or only the project given.
# One build at a time: a lock keeps parallel callers from writing the same obj/ folders.
set -e
cd "$(dirname "$0")"
exec 9>/tmp/mdraf-build.lock
flock 9
mkdir -p out/native
gcc -shared -fPIC -O1 -o out/native/libmdwin32.so stubs/win32/*.c
dotnet build -nologo -v:q "${1:-tests/Tests.vbproj}" "${@:2}"
