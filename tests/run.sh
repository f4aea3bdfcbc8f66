#!/bin/bash
# Installs what the tests need (Debian packages), starts the printer stand-ins, builds, and runs the
# tests under Mono and Xvfb, one at a time.
set -euo pipefail
cd "$(dirname "$0")/.."
sudo=""; [ "$(id -u)" = 0 ] || sudo=sudo
packages="mono-complete xvfb xauth cups cups-client printer-driver-cups-pdf poppler-utils"
if ! dpkg -s $packages >/dev/null 2>&1; then
    $sudo apt-get update
    DEBIAN_FRONTEND=noninteractive $sudo apt-get install -y $packages
fi
$sudo bash stubs/printers.sh
dotnet build tests/CapturePrint.Tests.vbproj
cd tests/bin/Debug/net48
MONO_IOMAP=all xvfb-run -a mono xunit.console.exe CapturePrint.Tests.dll -parallel none -noshadow
