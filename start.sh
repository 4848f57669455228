#!/bin/sh
# Starts the Launcher (under Xvfb when no display is set) with the stand-ins it needs:
# the update server and game server port (python3 -m http.server on 127.0.0.1:3724, serving
# stubs/update-server) and the ticket server (stubs/TicketServer on port 7000, in the foreground:
# type "kick ID" or "ban ID" at its console). Ctrl+C ends all of them.
set -e
cd "$(dirname "$0")"
[ -n "$DISPLAY" ] || exec xvfb-run -a -s "-screen 0 1280x1024x24" "$0" "$@"
for p in stubs/System.Management/System.Management.vbproj stubs/TicketServer/TicketServer.vbproj Launcher/src/Launcher.vbproj; do
    dotnet build -v q -nologo "$p"
done
. ./stubs/umgebung.sh
# Point the update folder, the ping host and the game server at this machine.
sed -i -e 's#http://cdn.gameserver.example/#http://127.0.0.1:3724/#' -e 's#>google.de<#>127.0.0.1<#' \
    -e 's#>203.0.113.10<#>127.0.0.1<#' Launcher/src/bin/Debug/net48/Launcher.exe.config
mkdir -p stubs/game/Cache
trap 'trap - EXIT; kill 0' EXIT HUP INT TERM
python3 -m http.server 3724 --bind 127.0.0.1 --directory stubs/update-server >/dev/null 2>&1 &
sleep 1
mono Launcher/src/bin/Debug/net48/Launcher.exe &
cd stubs/TicketServer/bin/Debug/net48 && mono TicketServer.exe "$@"
