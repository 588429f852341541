#!/usr/bin/env bash
# Builds the whole solution for net48 and runs the tests of every part under Mono.
set -euo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all
dotnet build Pellenex.slnx -nologo -v q -clp:ErrorsOnly
xunit="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
xvfb-run -a mono "$xunit" \
  001_GsaAPI/tests/bin/Debug/GsaAPI.Tests.dll \
  002_PellenexGsaGsRevit/tests/bin/Debug/PellenexGsaGsRevit.Tests.dll \
  003_gsastaticalink/tests/bin/Debug/GSAStaticaLink.Tests.dll -noshadow -parallel none
