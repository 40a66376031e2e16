#!/usr/bin/env bash
# Builds the program, its tests and the stand-ins in stubs/ (the gauge program and the modem-line library).
set -eu
cd "$(dirname "$0")"
dotnet build -nologo -v q tests/CalibrationWizard.Tests/CalibrationWizard.Tests.vbproj
dotnet build -nologo -v q stubs/GaugeStandIn/GaugeStandIn.vbproj
mkdir -p stubs/bin
gcc -shared -fPIC -O2 -o stubs/bin/modemlines.so stubs/modemlines.c -ldl
