#!/usr/bin/env bash
# Builds every part that joins the build and runs all tests under Mono and Xvfb (README.md).
# Each test class runs in a process of its own (the program's globals and windows are per
# process); arguments, if any, go to one xunit run instead (e.g. -class Tests.ClaimTests).
set -euo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all LANG=en_US.UTF-8
dotnet build tests/Tests.vbproj -nologo -v q -clp:ErrorsOnly
# The runner beside Tests.exe, so that the program's folder (Application.StartupPath) is the build output.
cp ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.* tests/bin/Debug/
if [ $# -gt 0 ]; then runs=("$*"); else
  runs=(); for c in $(grep -ho 'Public Class [A-Za-z0-9]*Tests\b' tests/*.vb | awk '{print $3}' | sort -u); do runs+=("-class Tests.$c"); done
fi
cd tests/bin/Debug
out=$(mktemp); rc=0; T=0; F=0; S=0
for r in "${runs[@]}"; do
  # libgdiplus can crash the process now and then (a font freed twice by the finalizer): a class
  # whose process ends without a summary runs once more; a failed test still fails.
  for try in 1 2; do
    # shellcheck disable=SC2086
    setsid timeout 600 xvfb-run -a mono xunit.console.exe Tests.exe -noshadow $r > "$out" 2>&1 &
    pid=$!
    # Mono can hang at exit over the program's windows: the run's summary ends the process group.
    while kill -0 "$pid" 2>/dev/null && ! grep -qaE 'Total: [0-9]+, Errors' "$out"; do sleep 1; done
    sleep 1; kill -KILL -- "-$pid" 2>/dev/null || true; wait "$pid" 2>/dev/null || true
    sum=$(grep -aoE 'Total: [0-9]+, Errors: [0-9]+, Failed: [0-9]+, Skipped: [0-9]+' "$out" | tail -1 || true)
    [ -n "$sum" ] && break
    echo "$r: no summary (timed out or crashed), try $try"; tail -20 "$out"
  done
  grep -a '\[FAIL\]\|Total:' "$out" || true
  if [ -z "$sum" ]; then F=$((F + 1)); rc=1; continue; fi
  read -r t e f s <<<"$(echo "$sum" | grep -oE '[0-9]+' | tr '\n' ' ')"
  T=$((T + t)); F=$((F + e + f)); S=$((S + s))
  [ $((e + f)) -eq 0 ] || rc=1
done
echo "$((T - F - S)) passed, $F failed, $S skipped"
exit "$rc"
