#!/bin/sh
# Builds the program and starts it with Mono from its output folder, where it reads and writes
# Mr_Smith.ini and finds its help file; Help > contents opens that file in xchm.
set -e
cd "$(dirname "$0")"
dotnet build src/MrSmithver3.vbproj -c Release
sh stubs/printer.sh
cd src/bin/Release/net48
MONO_IOMAP=all MONO_HELP_VIEWER=xchm exec mono MrSmithver3.exe
