#!/usr/bin/env bash
# Builds SiteLocker and starts it under Mono in a virtual display (this machine has none), with the
# stand-in for the Zalvara and vendor web sites (stubs/ZalvaraServer) running beside it.
set -e
cd "$(dirname "$0")"
# Under Mono the code's hosts file (System\drivers\etc\hosts) is /drivers/etc/hosts.
mkdir -p /drivers/etc && touch /drivers/etc/hosts
# The program's two web hosts are the stand-in on this machine.
grep -q "www.zalvara.example" /etc/hosts || echo "127.0.0.1 www.zalvara.example www.vendor.example" >> /etc/hosts
dotnet build stubs/ZalvaraServer/ZalvaraServer.vbproj
dotnet build src/SiteLocker.vbproj
mono stubs/ZalvaraServer/bin/Debug/net48/ZalvaraServer.exe stubs/ZalvaraServer/data > stubs/ZalvaraServer/server.log 2>&1 &
server=$!
trap 'kill $server' EXIT
MONO_IOMAP=all xvfb-run -a -s "-screen 0 1024x768x24" mono src/bin/Debug/net48/SiteLocker.exe
