#!/bin/bash
# Builds the program, its stand-ins and the tests, then runs the tests under Mono and Xvfb.
set -e
cd "$(dirname "$0")/.."
dotnet build tests/WiiGameManager.Tests.vbproj -nologo -v q
out=tests/bin/Debug/net48
chmod +x $out/wbfs_file.exe $out/fat32format.exe $out/cmd $out/unzip.exe
# the wiitdb.com stand-in, reached through http_proxy; the tests put its files in WIITDB_ROOT
export WIITDB_ROOT=$PWD/$out/wiitdb_root PORT=${PORT:-18080}
mkdir -p "$WIITDB_ROOT"
mono stubs/wiitdb/bin/Debug/net48/wiitdb.exe $PORT "$WIITDB_ROOT" &
server=$!
cd $out
# Xvfb takes a free display itself and writes its number once it accepts connections
rm -f xvfb.display
Xvfb -displayfd 3 -screen 0 1024x768x24 -nolisten tcp 3>xvfb.display 2>xvfb.log &
xvfb=$!
trap 'kill $server $xvfb' EXIT
for i in $(seq 300); do [ -s xvfb.display ] && break; sleep 0.1; done
[ -s xvfb.display ] || { cat xvfb.log; echo "Xvfb did not start"; exit 1; }
export DISPLAY=:$(cat xvfb.display) MONO_IOMAP=all http_proxy=http://127.0.0.1:$PORT/ LD_LIBRARY_PATH=.
set +e
timeout 1500 mono xunit.console.exe WiiGameManager.Tests.dll -parallel none -noshadow -xml results.xml
rc=$?
python3 -c "import xml.etree.ElementTree as E;a=E.parse('results.xml').getroot().find('assembly');print(a.get('passed'),'passed,',a.get('failed'),'failed')" || true
exit $rc
