#!/usr/bin/env bash
# Builds every part and runs all tests under Mono. Windows need a display: where there is
# none, run it as `xvfb-run -a ./test.sh`.
set -e
cd "$(dirname "$0")"
dotnet build RecordsAssist.slnx -nologo -v quiet -clp:ErrorsOnly
packages=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')
# The runner goes beside the tests, so that the program folder (Application.StartupPath) is theirs.
cd RecordsAssistTests/bin/Debug/net48
cp -n "$packages"/xunit.runner.console/2.9.3/tools/net48/* .
MONO_IOMAP=all MONO_MANAGED_WATCHER=1 mono xunit.console.exe RecordsAssistTests.dll -noshadow "$@"
