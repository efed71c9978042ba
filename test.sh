#!/bin/bash
# Builds every part and runs every test under Mono: starts Xvfb where there is no display and
# the stand-in domain controllers (afresh before each test assembly), then prints the totals as
# "N passed, N failed". Exits non-zero when a build or a test fails.
set -e
cd "$(dirname "$0")"
export TZ=UTC LANG=C.UTF-8 MONO_IOMAP=all PATH="$PWD/stubs/viewer:$PATH"
eval "export $(stubs/directory/start.sh)"
source ./display.sh
dotnet build ActiveDirectoryCleaner.slnx -nologo -v quiet -clp:ErrorsOnly
packages=$(dotnet nuget locals global-packages --list | sed 's/^global-packages: //')
runner="$packages/xunit.runner.console/2.9.3/tools/net48"
passed=0; failed=0
for tests in 003_LandaLia/tests/bin/Debug/LandaLia.Tests.dll \
             002_ADQueryLib/tests/bin/Debug/ADQueryLib.Tests.dll \
             001_ActiveDirectoryCleanerProperties/tests/bin/Debug/ActiveDirectoryCleanerProperties.Tests.dll; do
    bin=$(dirname "$tests")
    # The runner sits beside the tests, so that the program's settings file lands there.
    cp "$runner"/xunit.console.exe* "$runner"/xunit.runner.*.dll "$bin"/
    stubs/directory/start.sh >/dev/null
    mono "$bin/xunit.console.exe" "$tests" -noappdomain -xml "$bin/results.xml" || true
    [ -f "$bin/results.xml" ] || { echo "$tests did not run"; exit 1; }
    passed=$((passed + $(grep -o 'passed="[0-9]*"' "$bin/results.xml" | head -1 | tr -dc 0-9)))
    failed=$((failed + $(grep -o 'failed="[0-9]*"' "$bin/results.xml" | head -1 | tr -dc 0-9) + $(grep -o 'errors="[0-9]*"' "$bin/results.xml" | head -1 | tr -dc 0-9)))
    rm "$bin/results.xml"
done
echo "$passed passed, $failed failed"
[ "$failed" -eq 0 ]
