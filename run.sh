#!/usr/bin/env bash
# Runs Tellavel on a stand-in desktop, starting what of it is not running yet: Xvfb as the
# screen (:99), icewm as the desktop with its taskbar and tray, and cupsd with the PDF printer
# "PDF", whose jobs land in ~/PDF.
#   bash run.sh         builds the program and starts it from its output folder
#   bash run.sh test    builds the program and its tests, and runs the tests
set -e
cd "$(dirname "$0")"
export DISPLAY=:99 MONO_IOMAP=all
# A screen that does not answer left its lock and socket behind: clear them first.
if ! xdotool getdisplaygeometry >/dev/null 2>&1; then
    rm -f /tmp/.X99-lock /tmp/.X11-unix/X99
    Xvfb :99 -screen 0 1024x768x24 >/dev/null 2>&1 &
    until xdotool getdisplaygeometry >/dev/null 2>&1; do sleep 0.2; done
fi
pgrep -x icewm >/dev/null || { icewm >/dev/null 2>&1 & sleep 2; }
pgrep -x cupsd >/dev/null || /usr/sbin/cupsd
until lpstat -r >/dev/null 2>&1; do sleep 0.2; done
if ! lpstat -p PDF >/dev/null 2>&1; then
    lpadmin -p PDF -v cups-pdf:/ -E -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd 2>/dev/null
    lpadmin -d PDF
fi

if [ "$1" = test ]; then
    dotnet build tests
    # The runner beside the tests, so that the program's folder, and its config.ini, is theirs.
    cp "${NUGET_PACKAGES:-$HOME/.nuget/packages}"/xunit.runner.console/2.9.3/tools/net48/* tests/bin/Debug/net48/
    exec mono tests/bin/Debug/net48/xunit.console.exe tests/bin/Debug/net48/Tellavel.Tests.dll -parallel none -noappdomain
fi
dotnet build src
cd src/bin/Debug/net48
exec mono Tellavel.exe
