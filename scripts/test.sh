#!/usr/bin/env bash
# Installs what is missing, builds, starts the services, runs the tests and stops what it started.
set -euo pipefail
source "$(dirname "$0")/config.sh"
trap 'bash "$ROOT/scripts/stop.sh"' EXIT
bash "$ROOT/scripts/start.sh"
dotnet test "$ROOT/tests/Tests.vbproj"
