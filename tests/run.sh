#!/usr/bin/env bash
# Builds the add-in, the host stand-in and the tests, then runs the tests under Xvfb on a fresh
# profile (a new HOME), as the add-in's installer would leave it.
set -euo pipefail
cd "$(dirname "$0")/.."
if ! command -v mono >/dev/null || ! command -v xvfb-run >/dev/null || ! command -v xauth >/dev/null; then
  apt-get update && apt-get install -y mono-complete xvfb xauth
fi
dotnet build tests/Task4Maps.Tests/Task4Maps.Tests.vbproj
runner="$HOME/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
out=tests/Task4Maps.Tests/bin/Debug/net48
export HOME="$(mktemp -d)"
bash install.sh "$out"
MONO_IOMAP=all xvfb-run -a mono "$runner" "$out/Task4Maps.Tests.dll" -noshadow
