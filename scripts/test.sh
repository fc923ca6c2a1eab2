#!/usr/bin/env bash
# Installs what is needed, a printer among it, builds everything and runs the tests under Mono, Xvfb and the Latin-1 locale.
set -eo pipefail
cd "$(dirname "$0")/.."
. scripts/setup.sh
setup_printer
dotnet build example -nologo -v q
dotnet build tests -nologo -v q
runner="$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
mono "$runner" tests/bin/Debug/net48/InteropListView.Tests.dll -noshadow -parallel none | tee tests/bin/xunit.out
grep -o 'Total: .*' tests/bin/xunit.out | awk -F'[^0-9]+' '{print $2-$3-$4-$5 " passed, " $3+$4 " failed, " $5 " skipped"}'
