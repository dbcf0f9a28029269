#!/usr/bin/env bash
# Builds, starts the CRM server stand-in, runs the tests under Mono in Xvfb, and stops the server;
# exits non-zero when a test fails.
set -e
cd "$(dirname "$0")"
bash build.sh
export MONO_IOMAP=all CRM_SERVER=127.0.0.1
. stubs/CrmServer/serve.sh
runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
xvfb-run -a mono "$runner" tests/bin/Debug/net48/dallaDex.Tests.dll
