#!/usr/bin/env bash
# Builds both libraries, the stubs and the tests, then runs the xunit tests under mono in a virtual X display.
# Prints "N passed, N failed" and exits non-zero when a test failed or none ran.
set -euo pipefail
cd "$(dirname "$0")/.."
dotnet build tests/Tests.vbproj -nologo -v q
runner="$HOME/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
result="$(mktemp)"
set +e
MONO_IOMAP=all xvfb-run -a -s "-screen 0 1280x1024x24" mono "$runner" tests/bin/Debug/net48/TORTERIO.Tests.dll -noshadow -parallel none -xml "$result"
set -e
python3 - "$result" <<'PY'
import sys, xml.etree.ElementTree as ET
asm = ET.parse(sys.argv[1]).getroot().findall("assembly")
total = sum(int(a.get("total", 0)) for a in asm)
failed = sum(int(a.get("failed", 0)) + int(a.get("errors", 0)) for a in asm)
skipped = sum(int(a.get("skipped", 0)) for a in asm)
print(f"{total - failed - skipped} passed, {failed} failed, {skipped} skipped")
sys.exit(1 if failed or total == 0 else 0)
PY
