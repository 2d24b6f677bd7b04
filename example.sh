#!/bin/bash
# Runs one library's example after building: bash example.sh FtpProgressBar|ZENRIVAN.OnlineImageOptimizer|SmartLibrary
# FtpProgressBar uploads a folder to a local FTP server (pyftpdlib on 127.0.0.1:2121, user "user", password "pass").
set -e
cd "$(dirname "$0")"
export MONO_IOMAP=all
bash build.sh
gui() { if [ -n "$DISPLAY" ]; then mono "$@"; else xvfb-run -a mono "$@"; fi; }
case "$1" in
  FtpProgressBar)
    root=$(mktemp -d)
    /usr/bin/python3 -m pyftpdlib -i 127.0.0.1 -p 2121 -w -u user -P pass -d "$root" 2>/dev/null & server=$!
    trap 'kill $server' EXIT
    sleep 1
    gui FtpProgressBar/example/bin/Debug/FtpProgressBarExample.exe 127.0.0.1 2121 user pass "$PWD/ZENRIVAN.OnlineImageOptimizer/src" /
    echo "uploaded into $root:"; find "$root" | head -20 ;;
  ZENRIVAN.OnlineImageOptimizer)
    mono ZENRIVAN.OnlineImageOptimizer/example/bin/Debug/ImageOptimizerExample.exe "${2:-$PWD/optimized}" $3 ;;
  SmartLibrary)
    gui SmartLibrary/example/bin/Debug/SmartLibraryExample.exe "$PWD/SmartLibrary/example" ;;
  *) echo "usage: bash example.sh FtpProgressBar|ZENRIVAN.OnlineImageOptimizer|SmartLibrary" >&2; exit 1 ;;
esac
