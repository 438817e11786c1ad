#!/bin/bash
# Builds every part and runs the tests under Mono and Xvfb.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build Parts.slnx
# A fresh registry and user settings folder (Mono keeps user.config under XDG_DATA_HOME) for each
# run. Mono sets up an X input method only now and then; without one, keys take another path
# (no KeyPress for Esc), so the tests always run without it.
export MONO_IOMAP=all MONO_REGISTRY_PATH="$(mktemp -d)" XDG_DATA_HOME="$(mktemp -d)" MONO_WINFORMS_XIM_STYLE=disabled
xvfb-run -a -s "-screen 0 1280x1024x24" mono "${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" tests/bin/Debug/net48/Tests.dll -parallel none -noshadow
