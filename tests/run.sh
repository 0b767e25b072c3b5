#!/usr/bin/env bash
# Builds every project and runs every test: the xunit tests run under Mono inside xvfb-run.
set -euo pipefail
cd "$(dirname "$0")/.."
dotnet build Servicios.sln -nologo -v quiet
export LANG=es_ES.UTF-8
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
MONO_IOMAP=all xvfb-run -a mono "$runner" tests/bin/Debug/Tests.dll -noshadow -parallel none "$@"
