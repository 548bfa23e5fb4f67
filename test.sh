#!/usr/bin/env bash
# Builds the page, starts the site with all it needs (start.sh), then runs the tests against it.
set -euo pipefail
cd "$(dirname "$0")"
./start.sh
dotnet test tests/Tests.vbproj -nologo
