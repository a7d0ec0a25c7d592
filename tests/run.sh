#!/usr/bin/env bash
# Builds both libraries, the stubs and the tests, then runs the xunit tests under mono in a virtual X display.
# Prints "N passed, N failed" and exits non-zero when a test failed or none ran.
set -euo pipefail
cd "$(dirname "$0")/.."
dotnet build tests/Tests.vbproj -nologo -v q
runner="$HOME/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
# TORTERIO's tests, the printing ones, and BugNetDLL's (which start the service replacement) run in
# separate processes, so no window state of one group reaches another.
bugnet=(-class TORTERIO.Tests.BugNetServiceTests -class TORTERIO.Tests.BugNetTreeTests -class TORTERIO.Tests.BugNetDialogTests
        -class TORTERIO.Tests.BugNetViewTests -class TORTERIO.Tests.BugNetPartsTests -class TORTERIO.Tests.BugNetJobTests)
result1="$(mktemp)"; result2="$(mktemp)"; result3="$(mktemp)"
set +e
MONO_IOMAP=all xvfb-run -a -s "-screen 0 1280x1024x24" mono "$runner" tests/bin/Debug/net48/TORTERIO.Tests.dll -noshadow -parallel none -noclass TORTERIO.Tests.BugNetServiceTests -noclass TORTERIO.Tests.BugNetTreeTests -noclass TORTERIO.Tests.BugNetDialogTests -noclass TORTERIO.Tests.BugNetViewTests -noclass TORTERIO.Tests.BugNetPartsTests -noclass TORTERIO.Tests.BugNetJobTests -noclass TORTERIO.Tests.ServiceProviderTests -xml "$result1"
MONO_IOMAP=all xvfb-run -a -s "-screen 0 1280x1024x24" mono "$runner" tests/bin/Debug/net48/TORTERIO.Tests.dll -noshadow -parallel none -class TORTERIO.Tests.ServiceProviderTests -xml "$result3"
MONO_IOMAP=all xvfb-run -a -s "-screen 0 1280x1024x24" mono "$runner" tests/bin/Debug/net48/TORTERIO.Tests.dll -noshadow -parallel none "${bugnet[@]}" -xml "$result2"
set -e
python3 - "$result1" "$result2" "$result3" <<'PY'
import sys, xml.etree.ElementTree as ET
asm = [a for f in sys.argv[1:] for a in ET.parse(f).getroot().findall("assembly")]
total = sum(int(a.get("total", 0)) for a in asm)
failed = sum(int(a.get("failed", 0)) + int(a.get("errors", 0)) for a in asm)
skipped = sum(int(a.get("skipped", 0)) for a in asm)
print(f"{total - failed - skipped} passed, {failed} failed, {skipped} skipped")
sys.exit(1 if failed or total == 0 else 0)
PY
