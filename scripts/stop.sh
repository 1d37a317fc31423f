#!/usr/bin/env bash
# Stops what scripts/start.sh started.
source "$(dirname "$0")/config.sh"
for name in nginx fastcgi mariadb; do
  pid=$(cat "$RUN_DIR/$name.pid" 2>/dev/null)
  if [ -n "$pid" ] && kill "$pid" 2>/dev/null; then
    while kill -0 "$pid" 2>/dev/null; do sleep 0.2; done
  fi
  rm -f "$RUN_DIR/$name.pid"
done
