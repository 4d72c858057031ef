#!/usr/bin/env bash
# Builds the program and its tests, then runs them under Mono on a virtual display, with the
# stand-ins of stubs/ on PATH and a temporary HOME, so that the user's own settings stay untouched.
# A run that hangs on a window left open is ended after 20 minutes.
set -uo pipefail
top=$(cd "$(dirname "$0")/.." && pwd)
dotnet build "$top/tests/TCPLogger.Tests" -nologo -v q || exit 1
cd "$top/tests/TCPLogger.Tests/bin/Debug/net48" || exit 1
home=$(mktemp -d)
HOME=$home PATH="$top/stubs:$PATH" MONO_IOMAP=all timeout 1200 xvfb-run -a -s "-screen 0 1280x1024x24" \
  mono xunit.console.exe TCPLogger.Tests.dll | tee "$home/out.txt"
status=${PIPESTATUS[0]}
# The runner's summary as a plain "N passed, N failed" line.
grep -o 'Total: [0-9]*, Errors: [0-9]*, Failed: [0-9]*, Skipped: [0-9]*' "$home/out.txt" |
  awk -F'[:,] *' '{ print $2 - $4 - $6 - $8 " passed, " $4 + $6 " failed, " $8 " skipped" }'
rm -rf "$home"
exit "$status"
