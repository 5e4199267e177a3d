#!/bin/bash
# Builds the program and its tests, starts the stand-ins, and runs the tests under Mono and Xvfb.
cd "$(dirname "$0")/.."
bash stubs/setup.sh || exit 1
dotnet build -c Release -v q -nologo tests/CallaRex.Tests.vbproj || exit 1
RUNNER=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
# Each run starts with no services and an empty HKLM.
rm -rf tests/out
mkdir -p tests/out
export PATH="$PWD/stubs/out/path:$PATH" MONO_IOMAP=all \
    KRB5_CONFIG="$PWD/stubs/out/krb5/krb5.conf" KRB5CCNAME="FILE:$PWD/stubs/out/krb5/ccache" UPDATE_SERVER_DIR="$PWD/stubs/out/www" \
    MONO_PATH="$PWD/stubs/ServiceProcess/bin/Release/net48" STANDIN_SERVICES="$PWD/tests/out/services.txt" \
    MONO_REGISTRY_PATH="$PWD/tests/out/registry"
xvfb-run -a -s "-screen 0 1024x768x24" mono "$RUNNER" tests/bin/Release/net48/CallaRex.Tests.dll \
    -noshadow -parallel none -xml tests/out/results.xml
rc=$?
python3 - <<'PY'
import xml.etree.ElementTree as ET
try:
    a = ET.parse('tests/out/results.xml').getroot().find('assembly')
    print(f"{a.get('passed')} passed, {int(a.get('failed')) + int(a.get('errors'))} failed")
except Exception:
    print("0 passed, 1 failed")
PY
exit $rc
