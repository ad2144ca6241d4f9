#!/usr/bin/env bash
# Installs Mono when missing, builds the library, stand-in, example and tests, and runs the tests.
set -uo pipefail
cd "$(dirname "$0")"
if ! command -v mono >/dev/null; then
  apt-get update && DEBIAN_FRONTEND=noninteractive apt-get install -y mono-complete || exit 1
fi
dotnet build example/Example.vbproj && dotnet build tests/FundwareConnector.Tests.vbproj || exit 1
runner=$(dotnet msbuild tests/FundwareConnector.Tests.vbproj -getProperty:PkgXunit_runner_console)/tools/net48/xunit.console.exe
mono "$runner" tests/bin/Debug/net48/FundwareConnector.Tests.dll -xml tests/bin/results.xml
rc=$?
grep -o 'passed="[0-9]*" failed="[0-9]*"' tests/bin/results.xml | head -1 | sed 's/passed="\([0-9]*\)" failed="\([0-9]*\)"/\1 passed, \2 failed/'
exit $rc
