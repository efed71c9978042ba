#!/bin/bash
# Builds the program and starts it against the stand-in domain controllers, under Xvfb where
# there is no display (DISPLAY=:97 then; a screenshot: import -display :97 -window root shot.png).
set -e
cd "$(dirname "$0")"
export MONO_IOMAP=all TEMP=${TEMP:-/tmp}
eval "export $(stubs/directory/start.sh)"
if [ -z "$DISPLAY" ]; then
    Xvfb :97 -screen 0 1024x768x24 >/dev/null 2>&1 &
    export DISPLAY=:97
    sleep 1
fi
dotnet build 001_ActiveDirectoryCleanerProperties/src/ActiveDirectoryCleanerProperties.vbproj -nologo -v quiet -clp:ErrorsOnly
exec mono 001_ActiveDirectoryCleanerProperties/src/bin/Debug/ActiveDirectoryCleanerProperties.exe
