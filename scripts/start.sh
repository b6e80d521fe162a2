#!/bin/bash
# Builds and starts CyviVan under Mono, on Xvfb where there is no display.
set -e
cd "$(dirname "$0")/.."
bash scripts/setup.sh
dotnet build src/CyviVan.vbproj -c Release -o build/app -v q -nologo
export LANG=de_DE.UTF-8 MONO_IOMAP=all PATH="$PWD/stubs:$PATH"
if [ -z "$DISPLAY" ]; then
  exec xvfb-run -a -s "-screen 0 1280x1024x24" mono build/app/CyviVan.exe
fi
exec mono build/app/CyviVan.exe
