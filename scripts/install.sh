#!/usr/bin/env bash
# Installs what the project needs and the machine lacks: Debian's packages, NuGet's through dotnet
# restore, and npm's.
set -euo pipefail
source "$(dirname "$0")/config.sh"
packages=(mono-complete mariadb-server mono-fastcgi-server4 nginx-light)
command -v npm >/dev/null || packages+=(npm)
missing=()
for p in "${packages[@]}"; do
  dpkg-query -W -f='${Status}' "$p" 2>/dev/null | grep -q "install ok installed" || missing+=("$p")
done
if [ ${#missing[@]} -gt 0 ]; then
  apt-get update -qq
  DEBIAN_FRONTEND=noninteractive apt-get install -y -qq "${missing[@]}" >/dev/null
fi
dotnet restore "$ROOT/tests/Tests.vbproj" >/dev/null
# The page's client libraries, at the exact versions of package.json and package-lock.json.
if ! cmp -s "$ROOT/package-lock.json" "$ROOT/node_modules/.installed-lock.json"; then
  (cd "$ROOT" && npm ci --no-audit --no-fund >/dev/null)
  cp "$ROOT/package-lock.json" "$ROOT/node_modules/.installed-lock.json"
fi
