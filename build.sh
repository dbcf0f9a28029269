#!/usr/bin/env bash
# Installs what is missing (Mono, WinForms, web services, Xvfb, a Chinese font), then builds the
# add-in, the stand-ins, the example and the tests. test.sh and start.sh run it first.
set -e
cd "$(dirname "$0")"
packages="mono-runtime mono-devel libmono-system-windows-forms4.0-cil libmono-system-web-services4.0-cil xvfb xauth fonts-wqy-zenhei"
if ! dpkg -s $packages >/dev/null 2>&1; then
    apt-get update -q
    DEBIAN_FRONTEND=noninteractive apt-get install -y -q $packages
fi
for project in stubs/CrmServer/CrmServer.vbproj example/Example.vbproj tests/dallaDex.Tests.vbproj; do
    dotnet build -nologo -v q "$project"
done
