#!/usr/bin/env bash
# Builds and starts the site with start.sh, then builds the tests and runs them against it.
set -e
cd "$(dirname "$0")"
bash start.sh > site.log 2>&1 &
trap "kill $!" EXIT
dotnet build tests/Tests.vbproj -o tests/bin
until curl -sf -o /dev/null 127.0.0.1:${PORT:-8080}/Login.aspx; do sleep 1; done
mono ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe tests/bin/Tests.dll
