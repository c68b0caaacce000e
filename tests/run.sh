#!/usr/bin/env bash
# Builds the program and its tests and runs them with xunit's console runner under Mono; the
# stand-ins must be running (stubs/start.sh). Run it under an X server: xvfb-run -a bash tests/run.sh
set -uo pipefail
cd "$(dirname "$0")/.."
export MONO_IOMAP=all LANG=en_GB.UTF-8 LC_ALL=en_GB.UTF-8 RGP_DATA="${RGP_DATA:-$PWD/data}"
dotnet build tests/RestrictedGoodsPermit.Tests -nologo -v q -clp:ErrorsOnly || exit 1
bin=tests/RestrictedGoodsPermit.Tests/bin/Debug/net48
# The runner is copied beside the program so that My.Application.Info.DirectoryPath is the program's folder.
# and that the runner's process reads the program's settings (app.config), as the program's own does.
cp -n ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/* "$bin/"
cp "$bin/RestrictedGoodsPermit.Tests.dll.config" "$bin/xunit.console.exe.config"
timeout 2400 mono "$bin/xunit.console.exe" "$bin/RestrictedGoodsPermit.Tests.dll" -parallel none -noshadow -noappdomain "$@" | tee "$bin/xunit.log"
code=${PIPESTATUS[0]}
sed -n 's/.*Total: \([0-9]*\), Errors: \([0-9]*\), Failed: \([0-9]*\), Skipped: \([0-9]*\).*/\1 \2 \3 \4/p' "$bin/xunit.log" | tail -1 | {
  read -r total errors failed skipped || { echo "0 passed, 1 failed"; exit 1; }
  echo "$((total - failed - skipped)) passed, $((failed + errors)) failed, $skipped skipped"
}
exit $code
