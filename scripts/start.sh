#!/usr/bin/env bash
# Installs what is missing, builds the site and starts it: MariaDB with a fresh database,
# fastcgi-mono-server4 on src/ and nginx in front of it on a loopback port. scripts/stop.sh stops them.
set -euo pipefail
source "$(dirname "$0")/config.sh"
bash "$ROOT/scripts/install.sh"
dotnet build "$ROOT/src/App.vbproj" -v q -nologo
dotnet build "$ROOT/stubs/SignInStub.vbproj" -v q -nologo
bash "$ROOT/scripts/db.sh"

mkdir -p "$RUN_DIR/nginx-temp"
if ! kill -0 "$(cat "$RUN_DIR/fastcgi.pid" 2>/dev/null)" 2>/dev/null; then
  nohup fastcgi-mono-server4 /applications=/:"$ROOT/src/" /socket=tcp:127.0.0.1:$FCGI_PORT \
    >"$RUN_DIR/fastcgi.log" 2>&1 &
  echo $! >"$RUN_DIR/fastcgi.pid"
fi
sed -e "s|@RUN_DIR@|$RUN_DIR|g" -e "s|@ROOT@|$ROOT|g" -e "s|@WEB_PORT@|$WEB_PORT|g" -e "s|@FCGI_PORT@|$FCGI_PORT|g" \
  "$ROOT/scripts/nginx.conf" >"$RUN_DIR/nginx.conf"
if ! kill -0 "$(cat "$RUN_DIR/nginx.pid" 2>/dev/null)" 2>/dev/null; then
  nohup nginx -c "$RUN_DIR/nginx.conf" -p "$RUN_DIR" >"$RUN_DIR/nginx.log" 2>&1 &
fi
# The first request makes Mono start the application; wait until the sign-in page answers.
for _ in $(seq 120); do
  curl -sf -o /dev/null "$BASE_URL/Login.aspx" && break
  sleep 1
done
curl -sf -o /dev/null "$BASE_URL/Login.aspx" || { echo "The site did not answer; see $RUN_DIR/fastcgi.log" >&2; exit 1; }
echo "MLC Entry is running: sign in at $BASE_URL/Login.aspx"
