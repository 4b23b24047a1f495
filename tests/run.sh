#!/bin/bash
# Builds everything from a clean clone and runs all tests (xunit under Mono and Xvfb).
set -e
cd "$(dirname "$0")/.."
export MONO_IOMAP=all LANG=ja_JP.UTF-8
# The ledger's file dialog opens on the desktop: an empty one keeps Mono's dialog from
# making thumbnails there, which can hang it when it closes.
export XDG_DESKTOP_DIR=$(mktemp -d)
if [ -f stubs/Makefile ]; then make -s -C stubs; fi
dotnet build PMHIP.slnx -nologo -v q -clp:ErrorsOnly
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
passed=0; failed=0; rc=0
for dll in tests/*/bin/Debug/net48/*.Tests.dll; do
  out=$(xvfb-run -a -s "-screen 0 1280x1024x24" mono "$runner" "$dll" -parallel none 2>&1) || rc=1
  echo "$out"
  line=$(echo "$out" | grep -E "Total: [0-9]+" | tail -1)
  [ -z "$line" ] && rc=1
  num() { echo "$line" | grep -oE "$1: [0-9]+" | grep -oE "[0-9]+" || echo 0; }
  t=$(num Total); f=$(num Failed); e=$(num Errors)
  passed=$((passed + t - f)); failed=$((failed + f + e))
done
echo "$passed passed, $failed failed"
[ "$failed" = 0 ] && [ "$rc" = 0 ]
