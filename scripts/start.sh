#!/usr/bin/env bash
# Builds the site and starts it: MariaDB with a fresh database.
set -euo pipefail
source "$(dirname "$0")/config.sh"
dotnet build "$ROOT/src/App.vbproj" -v q -nologo
bash "$ROOT/scripts/db.sh"
