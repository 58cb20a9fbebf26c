#!/usr/bin/env bash
# Runs the tests under Xvfb with the browser stand-in first on PATH (after setup.sh).
cd "$(dirname "$0")"
export DISPLAY=:99 PATH="$PWD/stubs:$PATH"
mono "${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" \
  tests/bin/Debug/net48/Tests.dll -noshadow "$@"
