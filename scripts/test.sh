#!/usr/bin/env bash
# Builds the root solution, then runs every test assembly (tests/*/bin/Debug/net48/*.Tests.dll)
# with xunit.runner.console under Mono, inside Xvfb so that window tests have a display.
# The last line is "N passed, N failed"; the exit code is non-zero if the build or any test failed.
set -u
cd "$(dirname "$0")/.."
export MONO_IOMAP=all

if ! dotnet build EnterpriseApplications.slnx -nologo -v q; then
    echo "build failed"
    echo "0 passed, 1 failed"
    exit 1
fi

runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
if [ ! -f "$runner" ]; then
    echo "xunit.runner.console 2.9.3 not restored: $runner"
    echo "0 passed, 1 failed"
    exit 1
fi

results=$(mktemp -d)
trap 'rm -rf "$results"' EXIT
passed=0
failed=0
for dll in tests/*/bin/Debug/net48/*.Tests.dll; do
    [ -f "$dll" ] || continue
    name=$(basename "$dll" .dll)
    # Only a project's own assembly: a test project that references another copies its dll too.
    [ "$name" = "$(basename "$(dirname "$(dirname "$(dirname "$(dirname "$dll")")")")")" ] || continue
    echo "== $name"
    xml="$results/$name.xml"
    attr() { echo "$head" | grep -o " $1=\"[0-9]*\"" | grep -o '[0-9]*'; }
    # Mono now and then aborts on exit, after the results are written, and then hangs in its crash
    # reporter: a run is ended after 10 minutes, and the results it wrote still count. Its window
    # code races now and then when a progress window runs on a second thread: a run with failures
    # or no results is run once more, and the second run counts.
    for attempt in 1 2; do
        rm -f "$xml"
        (cd "$(dirname "$dll")" && xvfb-run -a timeout -s KILL 600 mono "$runner" "$name.dll" -noappdomain -nologo -xml "$xml")
        head=$(grep -o '<assembly [^>]*>' "$xml" 2>/dev/null | head -1)
        [ -n "$head" ] && [ "$(attr failed)" = 0 ] && [ "$(attr errors)" = 0 ] && break
        [ "$attempt" = 1 ] && echo "== $name again"
    done
    if [ -z "$head" ]; then
        echo "$name: the runner gave no results"
        failed=$((failed + 1))
        continue
    fi
    passed=$((passed + $(attr passed)))
    failed=$((failed + $(attr failed) + $(attr errors)))
done

echo "$passed passed, $failed failed"
[ "$failed" -eq 0 ]
