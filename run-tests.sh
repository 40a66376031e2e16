#!/usr/bin/env bash
# Installs what the build and the tests need (Debian's Mono, Xvfb, socat), builds, and runs all
# tests under Xvfb with the modem-line library preloaded. Its last line is "N passed, N failed".
set -eu
cd "$(dirname "$0")"
packages="mono-complete xvfb xauth socat gcc"
if ! dpkg -s $packages > /dev/null 2>&1; then
    apt-get update
    DEBIAN_FRONTEND=noninteractive apt-get install -y $packages
fi
./build.sh
nuget=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')
results=$(mktemp -d)
cd tests/CalibrationWizard.Tests/bin/Debug/net48
set +e
XDG_DATA_HOME="$results" XDG_CONFIG_HOME="$results" LD_PRELOAD="$OLDPWD/stubs/bin/modemlines.so" \
    xvfb-run -a -s "-screen 0 1280x1024x24" \
    mono "$nuget/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe" CalibrationWizard.Tests.dll -xml "$results/results.xml" "$@"
status=$?
set -e
total=$(grep -o 'total="[0-9]*"' "$results/results.xml" | head -1 | grep -o '[0-9]*' || echo 0)
failed=$(grep -o 'failed="[0-9]*"' "$results/results.xml" | head -1 | grep -o '[0-9]*' || echo 0)
errors=$(grep -o 'errors="[0-9]*"' "$results/results.xml" | head -1 | grep -o '[0-9]*' || echo 0)
skipped=$(grep -o 'skipped="[0-9]*"' "$results/results.xml" | head -1 | grep -o '[0-9]*' || echo 0)
rm -rf "$results"
echo "$((total - failed - skipped)) passed, $((failed + errors)) failed"
[ "$status" -eq 0 ] && [ "$total" -gt 0 ]
