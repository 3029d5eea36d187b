#!/bin/bash
# Builds the program, its tests and the stand-ins in stubs/, then runs the tests under Xvfb with
# the FoodTV site stand-in on loopback, as start.sh runs the program.
set -e
cd "$(dirname "$0")"
root=$PWD
dotnet build -nologo -v q -clp:ErrorsOnly Tests/Tests.vbproj
dotnet build -nologo -v q -clp:ErrorsOnly stubs/FoodSite/FoodSite.vbproj
for bin in PocketChefInterface/src/bin/Debug/net48 Tests/bin/Debug/net48; do
    gcc -shared -fPIC -O2 -Wall -o $bin/libcoredll.so stubs/coredll/coredll.c
done

port=${FOODSITE_PORT:-8931}
mono stubs/FoodSite/bin/Debug/net48/FoodSite.exe $port &
site=$!
trap 'kill $site 2>/dev/null' EXIT
until (exec 3<>/dev/tcp/127.0.0.1/$port) 2>/dev/null; do kill -0 $site; sleep 0.2; done

export MONO_IOMAP=all http_proxy=http://127.0.0.1:$port PATH="$root/stubs:$PATH"
runner=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')xunit.runner.console/2.9.3/tools/net48/xunit.console.exe
timeout 600 xvfb-run -a mono "$runner" Tests/bin/Debug/net48/Tests.dll -parallel none -noshadow "$@"
