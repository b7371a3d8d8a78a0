#!/bin/bash
# Builds the programs and their test projects, then runs every test project under Xvfb and Mono.
# Prints "N passed, N failed" last; exits non-zero when a build or a test fails.
set -eo pipefail
cd "$(dirname "$0")/.."
for proj in tests/*/*.Tests.vbproj; do
    dotnet build "$proj" --no-incremental -nologo -v q -clp:ErrorsOnly
done
runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
log=$(mktemp)
status=0
MONO_IOMAP=all xvfb-run -a -s "-screen 0 1280x1024x24" mono "$runner" tests/*/bin/Debug/net48/*.Tests.dll -noshadow -parallel none 2>&1 | tee "$log" || status=$?
awk '/Total: +[0-9]+, +Errors/ { gsub(/,/, ""); t += $3; e += $5; f += $7; s += $9 }
     END { printf "%d passed, %d failed\n", t - e - f - s, e + f }' "$log"
rm -f "$log"
exit $status
