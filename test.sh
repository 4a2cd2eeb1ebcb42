#!/usr/bin/env bash
# Builds both programs and runs all tests (see README).
set -uo pipefail
cd "$(dirname "$0")"
set -e
dotnet build -nologo -v:q src/App.vbproj
dotnet build -nologo -v:q tests/VbTests/VbTests.vbproj
dotnet build -nologo -v:q tests/AppTests/AppTests.csproj
set +e
runner=$(find "$(dotnet nuget locals global-packages -l | sed 's/^[^:]*: //')" -path '*xunit.runner.console/2.9.3/tools/net48/xunit.console.exe' | head -1)
MONO_IOMAP=all LANG=ja_JP.UTF-8 ALSA_CONFIG_PATH="$PWD/stubs/Sound/asound.conf" \
  xvfb-run -a -s "-screen 0 1280x1024x24" mono "$runner" tests/VbTests/bin/Debug/net48/VbTests.dll -nologo | tee /tmp/vbtests.log
vb=${PIPESTATUS[0]}
dotnet test --no-build -nologo tests/AppTests/AppTests.csproj | tee /tmp/apptests.log
cs=${PIPESTATUS[0]}
n() { grep -oP "$1" "$2" | tail -1 | grep -oP '\d+$' || echo 0; }
total=$(( $(n 'Total: \d+' /tmp/vbtests.log) + $(n 'Total: +\d+' /tmp/apptests.log) ))
failed=$(( $(n 'Errors: \d+' /tmp/vbtests.log) + $(n 'Failed: \d+' /tmp/vbtests.log) + $(n 'Failed: +\d+' /tmp/apptests.log) ))
echo "$(( total - failed )) passed, $failed failed"
[ "$vb" = 0 ] && [ "$cs" = 0 ]
