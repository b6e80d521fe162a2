#!/bin/bash
# Installs what is needed, builds the program and its tests, and runs the tests under Xvfb.
set -e
cd "$(dirname "$0")/.."
bash scripts/setup.sh
dotnet build tests/CyviVan.Tests.vbproj -c Release -o build/tests -v q -nologo
export HOME="$(mktemp -d)" LANG=de_DE.UTF-8 MONO_IOMAP=all PATH="$PWD/stubs:$PATH"
cd build/tests
xvfb-run -a -s "-screen 0 1280x1024x24" mono CyviVan.Tests.exe "$@"
