#!/usr/bin/env bash
# Builds every part that joins the build and runs all tests under Mono and Xvfb (README.md).
set -euo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all
dotnet build tests/Tests.vbproj -nologo -v q -clp:ErrorsOnly
runner=$(ls -d ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48)/xunit.console.exe
cd tests/bin/Debug
out=$(mktemp)
set +e
xvfb-run -a mono "$runner" Tests.exe -noshadow "$@" | tee "$out"
rc=${PIPESTATUS[0]}
set -e
sum=$(grep -aoE 'Total: [0-9]+, Errors: [0-9]+, Failed: [0-9]+, Skipped: [0-9]+' "$out" | tail -1)
read -r t e f s <<<"$(echo "$sum" | grep -oE '[0-9]+' | tr '\n' ' ')"
echo "$((t - e - f - s)) passed, $((e + f)) failed, $s skipped"
exit "$rc"
