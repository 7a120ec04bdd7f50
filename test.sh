#!/usr/bin/env bash
# Builds everything and runs all tests under Mono; without a display it runs itself under xvfb-run.
# Ends with a line "N passed, N failed" and a non-zero exit status on any failure.
set -u
cd "$(dirname "$0")"
export MONO_IOMAP=all
if [ -z "${DISPLAY:-}" ]; then
    exec xvfb-run -a -s "-screen 0 1280x1024x24" bash "$0" "$@"
fi
dotnet build Uwatch.sln -nologo -v q || { echo "0 passed, 1 failed"; exit 1; }
runner=$(ls -d ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48)
passed=0; failed=0
for dll in 001_Uwatch23/tests/bin/Debug/net48/Uwatch23.Tests.dll 002_Mamt/tests/bin/Debug/net48/Mamt.Tests.dll; do
    dir=$(dirname "$dll")
    # The runner is copied beside the tests so that Application.StartupPath is the test folder.
    cp -n "$runner"/* "$dir"/
    out=$(cd "$dir" && timeout 900 mono xunit.console.exe "$(basename "$dll")" -noshadow -noappdomain -parallel none 2>&1)
    echo "$out"
    # The summary decides: Mono may crash in WinForms finalizers after the run has ended.
    sum=$(echo "$out" | grep -E "Total: [0-9]+, Errors: [0-9]+, Failed: [0-9]+, Skipped: [0-9]+" | tail -1)
    if [ -z "$sum" ]; then failed=$((failed + 1)); continue; fi
    t=$(echo "$sum" | sed -E 's/.*Total: ([0-9]+).*/\1/'); e=$(echo "$sum" | sed -E 's/.*Errors: ([0-9]+).*/\1/')
    f=$(echo "$sum" | sed -E 's/.*Failed: ([0-9]+).*/\1/'); s=$(echo "$sum" | sed -E 's/.*Skipped: ([0-9]+).*/\1/')
    passed=$((passed + t - f - s)); failed=$((failed + f + e))
done
echo "$passed passed, $failed failed"
[ "$failed" -eq 0 ]
