#!/usr/bin/env bash
# Builds the program, the stand-ins and the tests, then runs the tests under mono (needs an X
# display: run it inside xvfb-run where there is none).
set -euo pipefail
cd "$(dirname "$0")/.."
dotnet build tests/IM3570SampleApplication.Tests.vbproj -nologo -v q
gcc -shared -fPIC -o stubs/ptyioctl.so stubs/ptyioctl.c -ldl
cd tests/bin/Debug/net48
export MONO_IOMAP=all LD_PRELOAD="$PWD/../../../../stubs/ptyioctl.so"
status=0
mono "$HOME/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" IM3570SampleApplication.Tests.dll -parallel none "$@" | tee /tmp/im3570-tests.log || status=$?
# The runner's summary as a plain closing line.
sed -n 's/.*Total: \([0-9]*\), Errors: \([0-9]*\), Failed: \([0-9]*\), Skipped: \([0-9]*\).*/\1 \2 \3 \4/p' /tmp/im3570-tests.log |
  while read -r total errors failed skipped; do echo "$((total - errors - failed - skipped)) passed, $((errors + failed)) failed, $skipped skipped"; done
exit $status
