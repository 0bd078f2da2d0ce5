#!/usr/bin/env bash
# Builds every program and library into the application folder app/; with "test", runs all tests too.
set -eu
cd "$(dirname "$0")"
mkdir -p app
gcc -O2 -Wall -shared -fPIC -o app/RapFileLib2.dll stubs/RapFileLib2/RapFileLib2.c -leccodes
gcc -O2 -Wall -shared -fPIC -o app/libkernel32.so stubs/kernel32/kernel32.c
for p in 001_GribCmd/src/GribCmd/GribCmd.csproj 002_RapFileLib/src/RapFileLib.vbproj; do dotnet build -nologo -v q "$p"; done
if [ "${1:-}" = test ]; then
  # One project at a time: the tests share the per-user folder, as the programs do.
  for t in tests/*/*.??proj; do timeout 20m dotnet test -nologo "$t"; done
fi
