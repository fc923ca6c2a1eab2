#!/usr/bin/env bash
# Builds and starts the example host with the sample, or with the files given:
#   scripts/start.sh [FILE [FILE2]]
set -e
cd "$(dirname "$0")/.."
. scripts/setup.sh
setup_printer
dotnet build example -nologo -v q >/dev/null
[ $# -gt 0 ] || set -- example/sample.txt
exec mono example/bin/Debug/net48/Example.exe "$@"
