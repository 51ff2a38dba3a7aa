#!/usr/bin/env bash
# Installs what the build, the program and the tests need, builds, and runs all tests under Xvfb.
set -euo pipefail
cd "$(dirname "$0")/.."
pkgs="mono-complete xvfb xauth fonts-droid-fallback libx11-dev cups printer-driver-cups-pdf xclip"
viewer="netsurf-gtk"  # the help viewer for Help > Contents (MONO_HELP_VIEWER in the README's start command)
if ! dpkg -s $pkgs $viewer >/dev/null 2>&1; then
  apt-get update -qq
  DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $pkgs >/dev/null
  DEBIAN_FRONTEND=noninteractive apt-get install -y -qq --no-install-recommends $viewer >/dev/null
fi
# The printer: a cups-pdf queue, the default; printed pages land as PDF files in ~/PDF.
pgrep -x cupsd >/dev/null || cupsd
for i in $(seq 20); do LC_ALL=C lpstat -r 2>/dev/null | grep -qx 'scheduler is running' && break; sleep 0.5; done
lpstat -p PDF >/dev/null 2>&1 || lpadmin -p PDF -E -v cups-pdf:/ -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd
lpadmin -d PDF
dotnet build tests/Tests.vbproj -nologo -v q
xvfb-run -a -s "-screen 0 1280x1024x24" \
  mono ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe \
  tests/bin/Debug/net48/Tests.dll -noshadow -noappdomain -parallel none
