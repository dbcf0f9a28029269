#!/usr/bin/env bash
# Builds, starts the CRM server stand-in, then Word's stand-in with the add-in loaded, on the
# current display. CRM_SERVER names the CRM server's host (default: this machine, 127.0.0.1).
set -e
cd "$(dirname "$0")"
bash build.sh
export MONO_IOMAP=all
. stubs/CrmServer/serve.sh
mono example/bin/Debug/net48/Example.exe
