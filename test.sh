#!/usr/bin/env bash
# Installs what the build and the tests need, builds the program and runs the tests under Mono
# on a virtual X display. The last line reads "N passed, N failed".
set -euo pipefail
cd "$(dirname "$0")"

packages="mono-devel libmono-system-windows-forms4.0-cil libgdiplus libmono-sqlite4.0-cil sqlite3 xvfb xauth"
missing=$(for p in $packages; do dpkg -s "$p" >/dev/null 2>&1 || echo "$p"; done)
if [ -n "$missing" ]; then
    sudo=""; [ "$(id -u)" = 0 ] || sudo=sudo
    $sudo apt-get update -qq
    DEBIAN_FRONTEND=noninteractive $sudo apt-get install -y -qq $missing >/dev/null
fi

dotnet build EvvaDor/src/EvvaDor.vbproj -nologo -v q
dotnet build tests/EvvaDor.Tests.vbproj -nologo -v q

packages_root=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')
runner="$packages_root/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
mkdir -p tests/results
export MONO_IOMAP=all
# The tests write the program's settings into a registry of their own.
export MONO_REGISTRY_PATH=$(mktemp -d)
rm -f tests/results/results.xml
# A display of its own; the runner is ended once it has written its results, as libgdiplus at
# times crashes in a finalizer as Mono exits and leaves the runner hanging.
rm -f tests/results/display
Xvfb -displayfd 3 -screen 0 1280x1024x24 -nolisten tcp 3>tests/results/display >/dev/null 2>&1 &
xvfb=$!
while [ ! -s tests/results/display ]; do sleep 0.2; done
export DISPLAY=:$(cat tests/results/display)
mono "$runner" tests/bin/Debug/net48/EvvaDor.Tests.dll -noappdomain -parallel none -xml tests/results/results.xml &
tests=$!
while kill -0 $tests 2>/dev/null && [ ! -s tests/results/results.xml ]; do sleep 1; done
for i in $(seq 20); do kill -0 $tests 2>/dev/null && sleep 1; done
kill -9 $tests 2>/dev/null || true
{ wait $tests; } 2>/dev/null || true
kill $xvfb 2>/dev/null || true
python3 - <<'PY'
import sys, xml.etree.ElementTree as ET
a = ET.parse("tests/results/results.xml").getroot().find("assembly")
passed, failed = int(a.get("passed")), int(a.get("failed")) + int(a.get("errors", 0) or 0)
print(f"{passed} passed, {failed} failed")
sys.exit(1 if failed or passed == 0 else 0)
PY
