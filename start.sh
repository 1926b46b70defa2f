#!/usr/bin/env bash
# Builds SiteLocker and starts it under Mono in a virtual display (this machine has none).
set -e
cd "$(dirname "$0")"
# Under Mono the code's hosts file (System\drivers\etc\hosts) is /drivers/etc/hosts.
mkdir -p /drivers/etc && touch /drivers/etc/hosts
dotnet build src/SiteLocker.vbproj
MONO_IOMAP=all xvfb-run -a -s "-screen 0 1024x768x24" mono src/bin/Debug/net48/SiteLocker.exe
