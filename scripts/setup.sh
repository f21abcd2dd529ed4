#!/usr/bin/env bash
# Installs what Kakebo needs on a Debian machine, builds the stand-ins and the four parts.
set -euo pipefail
cd "$(dirname "$0")/.."

PACKAGES="mono-runtime mono-devel libmono-system-windows-forms4.0-cil libmono-system-data4.0-cil
  xvfb xauth openbox xcompmgr unixodbc unixodbc-dev libsqliteodbc locales gcc"
missing=""
for p in $PACKAGES; do dpkg -s "$p" >/dev/null 2>&1 || missing="$missing $p"; done
if [ -n "$missing" ]; then
  apt-get update -qq
  DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $missing >/dev/null
fi
# The program was made for Japanese Windows (code page 932): run it under a Shift-JIS locale.
locale -a 2>/dev/null | grep -qi '^ja_JP\.sjis$' || localedef -f SHIFT_JIS -i ja_JP ja_JP.SJIS || true

bash stubs/build-native.sh stubs/kernel32
dotnet build tests/KakeboTests/KakeboTests.vbproj -c Release -nologo -v q
