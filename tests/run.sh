#!/usr/bin/env bash
# Builds every project and runs every test: the xunit tests run under Mono inside xvfb-run.
set -euo pipefail
cd "$(dirname "$0")/.."
dotnet build Servicios.sln -nologo -v quiet
export LANG=es_ES.UTF-8
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
salida=$(mktemp)
estado=0
MONO_IOMAP=all xvfb-run -a mono "$runner" tests/bin/Debug/Tests.dll -noshadow -parallel none "$@" | tee "$salida" || estado=$?
# The closing line in the plain form: N passed, N failed.
sed -n 's/.*Total: \([0-9]*\), Errors: \([0-9]*\), Failed: \([0-9]*\), Skipped: \([0-9]*\).*/\1 \2 \3 \4/p' "$salida" |
  awk '{ printf "%d passed, %d failed, %d skipped\n", $1 - $2 - $3 - $4, $2 + $3, $4 }'
rm -f "$salida"
exit $estado
