#!/usr/bin/env bash
# Builds every part, the stand-ins under stubs/ and the tests (net48, run by Mono).
set -euo pipefail
cd "$(dirname "$0")"
dotnet build SPICS.sln -c Release -nologo -v:minimal "$@"
