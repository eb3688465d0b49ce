#!/usr/bin/env bash
# Builds the stand-ins into stubs/bin: libkernel32.so, libwinmm.so and RegService.exe.
set -euo pipefail
cd "$(dirname "$0")"
mkdir -p bin
gcc -shared -fPIC -o bin/libkernel32.so kernel32.c
gcc -shared -fPIC -o bin/libwinmm.so winmm.c -lpthread
dotnet build RegService -c Release -nologo -v q -o bin
