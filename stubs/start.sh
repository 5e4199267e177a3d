#!/bin/bash
# Starts the stand-ins, then the program from its own folder, with the Windows-program
# stand-ins first on PATH, MONO_IOMAP=all for the program's backslash paths, and the Windows
# service manager stand-in (MONO_PATH), whose services and HKLM stay in stubs/out.
cd "$(dirname "$0")/.."
bash stubs/setup.sh || exit 1
dotnet build -c Release -v q -nologo src/CallaRex.vbproj >/dev/null || exit 1
export PATH="$PWD/stubs/out/path:$PATH" MONO_IOMAP=all \
    KRB5_CONFIG="$PWD/stubs/out/krb5/krb5.conf" KRB5CCNAME="FILE:$PWD/stubs/out/krb5/ccache" \
    MONO_PATH="$PWD/stubs/ServiceProcess/bin/Release/net48" STANDIN_SERVICES="$PWD/stubs/out/services.txt" \
    MONO_REGISTRY_PATH="$PWD/stubs/out/registry"
cd "src/bin/Release/net48" && exec mono "DRAMEVIA Installer.exe"
