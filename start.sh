#!/usr/bin/env bash
# Builds, then starts Word's stand-in with the add-in loaded, on the current display.
set -e
cd "$(dirname "$0")"
bash build.sh
export MONO_IOMAP=all
mono example/bin/Debug/net48/Example.exe
