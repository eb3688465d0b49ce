#!/usr/bin/env bash
# Builds and starts Klavierspiele under Mono with the stand-ins from stubs/ (the registration
# service stand-in runs beside it); under xvfb-run where there is no screen.
set -euo pipefail
cd "$(dirname "$0")"
bash stubs/build.sh
dotnet build Klavierspiele -c Release -nologo -v q
bin=Klavierspiele/bin/Release/net48
cp stubs/Klavierspiele.exe.config "$bin/"
export LD_LIBRARY_PATH=$PWD/stubs/bin MONO_IOMAP=all
export WINMM_STUB_OUT=${WINMM_STUB_OUT:-$PWD/stubs/bin/synth.txt}
export WINMM_STUB_IN=${WINMM_STUB_IN:-$PWD/stubs/bin/keyboard.txt}
mono stubs/bin/RegService.exe 8642 & service=$!
trap 'kill $service' EXIT
if [ -n "${DISPLAY:-}" ]; then mono "$bin/Klavierspiele.exe"; else xvfb-run -a mono "$bin/Klavierspiele.exe"; fi
