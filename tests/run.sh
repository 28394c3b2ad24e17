#!/usr/bin/env bash
# Builds the program and its tests, runs them under Xvfb and prints "N passed, N failed".
set -uo pipefail
cd "$(dirname "$0")/.."
dotnet build tests/Reconciliation.Tests.vbproj -nologo -v q || { echo "0 passed, 1 failed"; exit 1; }
runner=$(find "${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console" -path '*tools/net48/xunit.console.exe' | head -n 1)
rm -f tests/bin/results.xml
export MONO_IOMAP=all
mkdir -p "$HOME/Desktop"  # Mono's file dialogs start there
xvfb-run -a -n $((200 + RANDOM % 500)) -s "-screen 0 1280x1024x24" mono "$runner" tests/bin/Debug/net48/Reconciliation.Tests.dll -parallel none -noshadow -xml tests/bin/results.xml "$@"
rc=$?
python3 - <<'PY'
import xml.etree.ElementTree as ET
try:
    a = ET.parse("tests/bin/results.xml").getroot().find("assembly")
    print(f"{int(a.get('passed'))} passed, {int(a.get('failed')) + int(a.get('errors', 0))} failed")
except Exception:
    print("0 passed, 1 failed")
PY
exit $rc
