#!/usr/bin/env bash
# Builds and starts RecordsAssist under Mono, with the notepad.exe stand-in on PATH; under Xvfb
# where there is no desktop.
set -e
cd "$(dirname "$0")"
dotnet build RecordsAssist.slnx -nologo -v quiet -clp:ErrorsOnly
export PATH="$PWD/stubs/notepad/bin/Debug/net48:$PATH" MONO_IOMAP=all MONO_MANAGED_WATCHER=1
cd RecordsAssist/bin/Debug/net48
if [ -n "$DISPLAY" ]; then exec mono RecordsAssist.exe; else exec xvfb-run -a mono RecordsAssist.exe; fi
