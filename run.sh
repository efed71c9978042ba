#!/bin/bash
# Builds the program and starts it against the stand-in domain controllers, under Xvfb where
# there is no display (it prints the display it takes; a screenshot: import -display D -window root shot.png).
set -e
cd "$(dirname "$0")"
export MONO_IOMAP=all TEMP=${TEMP:-/tmp} PATH="$PWD/stubs/viewer:$PATH"
eval "export $(stubs/directory/start.sh)"
source ./display.sh
echo "DISPLAY=$DISPLAY"
dotnet build 001_ActiveDirectoryCleanerProperties/src/ActiveDirectoryCleanerProperties.vbproj -nologo -v quiet -clp:ErrorsOnly
exec mono 001_ActiveDirectoryCleanerProperties/src/bin/Debug/ActiveDirectoryCleanerProperties.exe
