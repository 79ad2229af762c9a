#!/bin/sh
# Builds the program and starts it with Mono from its output folder,
# where it reads and writes Mr_Smith.ini.
set -e
cd "$(dirname "$0")"
dotnet build src/MrSmithver3.vbproj -c Release
sh stubs/printer.sh
cd src/bin/Release/net48
MONO_IOMAP=all exec mono MrSmithver3.exe
