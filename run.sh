#!/bin/sh
# ./run.sh start: builds the program and starts it in the tray with the stand-ins from stubs/.
# ./run.sh test: builds it and runs the tests against the same stand-ins.
# Both work in the folder run/ (the program's working folder), with a screen from Xvfb when
# DISPLAY is not set.
set -e
cd "$(dirname "$0")"
ROOT=$PWD
dotnet build -v q stubs/stubs.vbproj
if [ "$1" = test ]; then dotnet build -v q tests/tests.vbproj; else dotnet build -v q src/trayipsolution.vbproj; fi
mkdir -p run && cd run
for name in cmd.exe rasdial.exe rasdial xcopy.exe /net.exe; do cp "$ROOT/stubs/bin/Debug/net48/stubs.exe" "$name"; done
chmod +x rasdial /net.exe
gcc -shared -fPIC -o libmpr.so "$ROOT/stubs/mpr.c"
export LD_LIBRARY_PATH="$PWD" PATH="$PWD:$PATH"
# The mail stand-in's certificate, for the name localhost, made trusted for Mono.
openssl req -x509 -newkey rsa:2048 -nodes -days 30 -subj /CN=localhost -addext subjectAltName=DNS:localhost \
  -keyout smtp.key -out smtp.crt 2>/dev/null
openssl pkcs12 -export -certpbe PBE-SHA1-3DES -keypbe PBE-SHA1-3DES -macalg sha1 -inkey smtp.key -in smtp.crt -out smtp.pfx -passout pass:
TRUST="$HOME/.config/.mono/new-certs/Trust"
mkdir -p "$TRUST" && cp smtp.crt "$TRUST/$(openssl x509 -subject_hash -noout -in smtp.crt).0"
mono "$ROOT/stubs/bin/Debug/net48/stubs.exe" ippage 8080 & IPPAGE=$!
mono "$ROOT/stubs/bin/Debug/net48/stubs.exe" smtp 587 smtp.pfx mail & SMTP=$!
trap 'kill $IPPAGE $SMTP $XVFB $TRAY 2>/dev/null' EXIT
if [ -z "$DISPLAY" ]; then
  export DISPLAY=:77
  Xvfb :77 -screen 0 1024x768x24 >/dev/null 2>&1 & XVFB=$!
  sleep 2
fi
if [ "$1" = test ]; then
  mono "$ROOT/tests/bin/Debug/net48/tests.exe"
else
  trayer --edge bottom --align right --widthtype pixel --width 60 --height 24 --transparent false & TRAY=$!
  mkdir -p app && cp -r "$ROOT"/src/bin/Debug/net48/* app/
  sed -i 's|203.0.113.10|127.0.0.1|; s|http://www.ipreporter.example/myip.php|http://127.0.0.1:8080/myip.php|; s|smtp.gmail.com|localhost|' app/trayipsolution.exe.config
  mono app/trayipsolution.exe
fi
