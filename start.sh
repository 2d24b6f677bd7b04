#!/bin/bash
# Builds and starts the program (003) from its output folder under Mono, with what it needs around it:
# a plain HTTP server on 127.0.0.1:8080 (App.config's TestDomain and PurchaseSite).
set -e
cd "$(dirname "$0")"
export MONO_IOMAP=all
bash build.sh
out="$PWD/003_PersonalWebmasterXP/src/bin/Debug"
web=$(mktemp -d)
echo "<html><body>Connection test page</body></html>" > "$web/index.html"
/usr/bin/python3 -m http.server 8080 --bind 127.0.0.1 -d "$web" >/dev/null 2>&1 & http=$!
trap 'kill $http' EXIT
cd "$out"
if [ -n "$DISPLAY" ]; then mono PersonalWebmasterXP.exe; else xvfb-run -a mono PersonalWebmasterXP.exe; fi
