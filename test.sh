#!/bin/bash
# Builds both programs and the stand-ins they need, and runs every test under Mono (Recharge's tests
# open windows: they run under Xvfb).
set -e
cd "$(dirname "$0")"
export MONO_IOMAP=all
runner=~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe
dotnet build 001_GateWayLogic/tests
mono $runner 001_GateWayLogic/tests/bin/Debug/net48/GateWayLogic.Tests.dll
dotnet build 002_Recharge/tests
stubs/ChatClients/build.sh 002_Recharge/tests/bin/Debug
stubs/Modem/build.sh
LD_PRELOAD=$PWD/stubs/Modem/bin/ioctl_preload.so xvfb-run -a mono 002_Recharge/tests/bin/Debug/xunit.console.exe 002_Recharge/tests/bin/Debug/Recharge.Tests.dll -noappdomain
