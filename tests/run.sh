#!/bin/bash
# Builds all parts and runs every test on Mono; needs an X display (the README runs it under xvfb-run).
set -e
cd "$(dirname "$0")/.."
dotnet build SigCard.slnx
packages=$(dotnet nuget locals global-packages --list | sed 's/^global-packages: //')
mono "$packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" \
    tests/AxSigCard1.Tests/bin/Debug/net48/AxSigCard1.Tests.dll \
    tests/SigCardvbnet.Tests/bin/Debug/net48/SigCardvbnet.Tests.dll -noshadow -parallel none
