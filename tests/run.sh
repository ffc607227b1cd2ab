#!/bin/bash
# Builds the program and the tests, runs the tests under Mono on an Xvfb display of their own,
# and prints "N passed, N failed" from the xunit results file.
set -e
cd "$(dirname "$0")/.."
root=$PWD
dotnet build tests/Systems.Tests.vbproj -c Release -nologo -v q -clp:ErrorsOnly
out=tests/bin/Release/net48
# The runner is copied beside the program, so that the program's own folder, where it looks for
# spb.dll, is the test process's start folder, as it is when Systems.exe runs.
cp -n "${NUGET_PACKAGES:-$HOME/.nuget/packages}"/xunit.runner.console/2.9.3/tools/net48/xunit.* "$out"
displayfile=$(mktemp)
# A home of its own for each run, so that nothing Mono remembered (such as the file dialogs' last
# folder in ~/.mono/mwf_config) reaches the tests.
testhome=$(mktemp -d)
Xvfb -displayfd 3 -screen 0 1280x1024x24 -nolisten tcp 3>"$displayfile" 2>/dev/null &
xvfb=$!
trap 'kill $xvfb 2>/dev/null; rm -rf "$displayfile" "$testhome"' EXIT
for i in $(seq 50); do [ -s "$displayfile" ] && break; sleep 0.1; done
rm -f "$out/results.xml"
(cd "$out" && HOME="$testhome" PATH="$root/stubs:$PATH" DISPLAY=":$(cat "$displayfile")" MONO_IOMAP=all mono xunit.console.exe Systems.Tests.dll -parallel none -noappdomain -xml results.xml "$@") || true
python3 - "$out/results.xml" <<'PY'
import sys, xml.etree.ElementTree as ET
try:
    a = ET.parse(sys.argv[1]).getroot().find("assembly")
except Exception as e:
    print("no test results:", e); print("0 passed, 1 failed"); sys.exit(1)
passed, failed = int(a.get("passed")), int(a.get("failed")) + int(a.get("errors", "0"))
print(f"{passed} passed, {failed} failed")
sys.exit(1 if failed or passed == 0 else 0)
PY
