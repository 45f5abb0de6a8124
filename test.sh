#!/bin/bash
# Builds the site and the tests, starts the site on 127.0.0.1:8089, runs the tests and stops the site.
set -e
cd "$(dirname "$0")"
dotnet build tests/Tests.vbproj
./start.sh 8089 &
site=$!
trap 'kill $site; wait $site' EXIT
for i in $(seq 60); do curl -s -o /dev/null http://127.0.0.1:8089/Login.aspx && break; sleep 1; done
SITE_URL=http://127.0.0.1:8089 mono "${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" tests/bin/Tests.dll
