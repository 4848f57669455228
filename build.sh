#!/bin/sh
# Installs what a new Debian machine lacks, builds every part and runs all tests.
set -e
cd "$(dirname "$0")"
if ! command -v mono >/dev/null || ! command -v xvfb-run >/dev/null || ! command -v python3 >/dev/null; then
    SUDO=; [ "$(id -u)" -eq 0 ] || SUDO=sudo
    $SUDO apt-get update
    DEBIAN_FRONTEND=noninteractive $SUDO apt-get install -y mono-complete xvfb xauth python3
fi
for p in stubs/System.Management/System.Management.vbproj Launcher/src/Launcher.vbproj examples/TicketChat/TicketChat.vbproj; do
    dotnet build "$p"
done
. ./stubs/umgebung.sh
dotnet test Ticket/tests/Ticket.Tests.vbproj
if [ -n "$DISPLAY" ]; then
    dotnet test Launcher/tests/Launcher.Tests.vbproj
else
    xvfb-run -a -s "-screen 0 1280x1024x24" dotnet test Launcher/tests/Launcher.Tests.vbproj
fi
