#!/bin/bash
# Builds and starts the program (PersonalWebmasterXP) from its output folder under Mono, with what it needs around it:
# a plain HTTP server on 127.0.0.1:8080 (App.config's TestDomain and PurchaseSite), an FTP server for the
# upload page on 127.0.0.1:2121 (user "user", password "pass", a new writable folder), the registration
# server's stand-in on 127.0.0.1:8000 and the download FTP server it names (127.0.0.1:2122, read only).
set -e
cd "$(dirname "$0")"
export MONO_IOMAP=all
bash build.sh
out="$PWD/PersonalWebmasterXP/src/bin/Debug"
web=$(mktemp -d)
echo "<html><body>Connection test page</body></html>" > "$web/index.html"
/usr/bin/python3 -m http.server 8080 --bind 127.0.0.1 --protocol HTTP/1.1 -d "$web" >/dev/null 2>&1 & http=$!
ftp=$(mktemp -d)
/usr/bin/python3 -m pyftpdlib -i 127.0.0.1 -p 2121 -w -u user -P pass -d "$ftp" >/dev/null 2>&1 & ftpd=$!
/usr/bin/python3 -m pyftpdlib -i 127.0.0.1 -p 2122 -u download -P download -d "$PWD/stubs/RegistrationServer/ftproot" >/dev/null 2>&1 & downloads=$!
mono stubs/RegistrationServer/bin/Debug/RegistrationServer.exe >/dev/null 2>&1 & registration=$!
trap 'kill $http $ftpd $downloads $registration' EXIT
echo "Uploads: FTP server 127.0.0.1, port 2121, user 'user', password 'pass'; its files are in $ftp"
cd "$out"
if [ -n "$DISPLAY" ]; then mono PersonalWebmasterXP.exe; else xvfb-run -a mono PersonalWebmasterXP.exe; fi
