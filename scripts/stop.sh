#!/usr/bin/env bash
# Stops what scripts/start.sh started.
source "$(dirname "$0")/config.sh"
bash "$ROOT/scripts/db.sh" stop
