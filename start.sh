#!/bin/bash
# Starts PocketChef as it runs on the device: installs the device files under
# /Program Files/PocketChef, starts the FoodTV site stand-in on loopback, and runs the program
# with Mono. The stand-in is stopped when the program exits. Build first with ./test.sh.
set -e
cd "$(dirname "$0")"
root=$PWD
bin=PocketChefInterface/src/bin/Debug/net48
if [ ! -f $bin/PocketChefInterface.exe ] || [ ! -f $bin/libcoredll.so ]; then
    echo "PocketChef is not built yet: run ./test.sh first." >&2
    exit 1
fi

device="/Program Files/PocketChef"
mkdir -p "$device/Help"
cp PocketChefInterface/src/config.xml "$device/"
cp PocketChefInterface/src/Help/PocketChefHelp.htm "$device/Help/"

port=${FOODSITE_PORT:-8931}
mono stubs/FoodSite/bin/Debug/net48/FoodSite.exe $port &
site=$!
trap 'kill $site 2>/dev/null' EXIT

# The program's paths use backslashes; MONO_IOMAP maps them. Its web requests reach the site
# stand-in through http_proxy, and its Help items find the help viewer stand-in on PATH.
export MONO_IOMAP=all http_proxy=http://127.0.0.1:$port PATH="$root/stubs:$PATH"
mono $bin/PocketChefInterface.exe
