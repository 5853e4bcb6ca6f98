#!/usr/bin/env bash
# Builds the program and its tests, then runs the tests under Mono on a display
# (a private Xvfb with a window manager when none is given).
set -u
cd "$(dirname "$0")/.."
dotnet build stubs/SearchStub/SearchStub.vbproj -nologo -v q && dotnet build tests/SiteUrlCheck.Tests/SiteUrlCheck.Tests.vbproj -nologo -v q || exit 1
out=tests/SiteUrlCheck.Tests/bin/Debug/net48
rm -rf "$out/Env" "$out/Log" "$out/Data" "$out/Html" "$out/.non"
if [ -z "${DISPLAY:-}" ]; then
  export DISPLAY=:97
  Xvfb :97 -screen 0 1280x1024x24 >/dev/null 2>&1 & xvfb=$!
  sleep 2
  openbox >/dev/null 2>&1 & wm=$!
  trap 'kill $wm $xvfb 2>/dev/null' EXIT
  sleep 1
fi
export MONO_IOMAP=all
# Mono's WinForms may crash in a finalizer after the runner has finished, so the result is
# read from the runner's XML report, not from its exit code.
rm -f "$out/results.xml"
(cd "$out" && timeout 1800 mono xunit.console.exe SiteUrlCheck.Tests.dll -noappdomain -parallel none -notrait Category=Child -xml results.xml)
python3 - "$out/results.xml" <<'PY'
import sys, xml.etree.ElementTree as ET
try:
    a = ET.parse(sys.argv[1]).getroot().find('assembly')
except Exception as e:
    print('no test report:', e); print('0 passed, 1 failed'); sys.exit(1)
passed, failed = int(a.get('passed')), int(a.get('failed')) + int(a.get('errors', '0'))
print(f'{passed} passed, {failed} failed')
sys.exit(1 if failed or passed == 0 else 0)
PY
