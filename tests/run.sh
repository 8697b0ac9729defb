#!/bin/bash
# Builds every part and the tests, then runs the tests under mono and Xvfb.
set -euo pipefail
cd "$(dirname "$0")/.."
dotnet build JalsaTro.slnx -nologo -v q
# native stand-ins beside the tested programs (see stubs/)
gcc -shared -fPIC -o tests/bin/libusbmeter.so stubs/usbmeter.c
gcc -shared -fPIC -o tests/bin/libserialshim.so stubs/serialshim.c -ldl
gcc -shared -fPIC -o tests/bin/libuser32.so stubs/user32.c
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
result=$(mktemp)
set +e
xvfb-run -a env LD_PRELOAD="$PWD/tests/bin/libserialshim.so" mono "$runner" tests/bin/JalsaTro.Tests.dll -noshadow -xml "$result" "$@"
code=$?
set -e
python3 - "$result" <<'PY'
import sys, xml.etree.ElementTree as ET
a = ET.parse(sys.argv[1]).getroot().find('assembly')
print(f"{a.get('passed')} passed, {int(a.get('failed')) + int(a.get('errors', 0))} failed, {a.get('skipped')} skipped")
PY
rm -f "$result"
exit $code
