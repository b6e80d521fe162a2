#!/bin/bash
# Builds and starts CyviVan under Mono, on Xvfb where there is no display, with the local mail
# server (127.0.0.1, port 2525, to be entered in the e-mail parameters; mails land in
# ~/CyviVan/Mail/new) and the update server stand-in, reached through http_proxy.
set -e
cd "$(dirname "$0")/.."
bash scripts/setup.sh
dotnet build src/CyviVan.vbproj -c Release -o build/app -v q -nologo
export LANG=de_DE.UTF-8 MONO_IOMAP=all PATH="$PWD/stubs:$PATH"
mkdir -p "$HOME/CyviVan"
/usr/bin/python3 -m aiosmtpd -n -l 127.0.0.1:2525 -c aiosmtpd.handlers.Mailbox "$HOME/CyviVan/Mail" &
/usr/bin/python3 stubs/updateserver.py --port 8642 &
export http_proxy=http://127.0.0.1:8642
trap 'kill $(jobs -p) 2>/dev/null' EXIT
if [ -z "$DISPLAY" ]; then
  xvfb-run -a -s "-screen 0 1280x1024x24" mono build/app/CyviVan.exe
else
  mono build/app/CyviVan.exe
fi
