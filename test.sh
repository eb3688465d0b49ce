#!/usr/bin/env bash
# Builds the stand-ins in stubs/, the program and the tests, then runs all tests under Mono and Xvfb,
# with a HOME of their own and the registration service stand-in on 127.0.0.1:8642.
set -euo pipefail
cd "$(dirname "$0")"
bash stubs/build.sh
dotnet build tests/Klavierspiele.Tests -c Release -nologo -v q
packages=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')
tmp=$(mktemp -d)
export HOME=$tmp LD_LIBRARY_PATH=$PWD/stubs/bin MONO_IOMAP=all
export WINMM_STUB_OUT=$tmp/synth.txt WINMM_STUB_IN=$tmp/keyboard.txt
mono stubs/bin/RegService.exe 8642 & service=$!
trap 'kill $service; rm -rf "$tmp"' EXIT
xvfb-run -a mono "$packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" \
    tests/Klavierspiele.Tests/bin/Release/net48/Klavierspiele.Tests.dll -parallel none "$@"
