#!/bin/bash
# Builds the stand-ins and starts them: the update server stand-in (python3's http.server on
# 127.0.0.1:18080, the UrlUpdate setting) serving stubs/out/www, the SQL Server stand-in on
# 127.0.0.1:14330 with a local Kerberos realm, stubs/out/path, the folder of scripts that
# stand in for the Windows programs started by bare name, and the System.ServiceProcess stand-in
# (stubs/ServiceProcess, for MONO_PATH). Nothing it makes is committed.
set -e
cd "$(dirname "$0")"
STUBS="$PWD"
OUT="$STUBS/out"
mkdir -p "$OUT/www/LiveUpdate" "$OUT/path"

# The framework's public key, which the System.ServiceProcess stand-in is delay-signed with.
sn -q -e /usr/lib/mono/4.5/System.ServiceProcess.dll "$OUT/ServiceProcess.pub" >/dev/null
dotnet build -c Release -v q -nologo StandIn/StandIn.vbproj >/dev/null
dotnet build -c Release -v q -nologo SqlServer/SqlServer.vbproj >/dev/null
STANDIN="$STUBS/StandIn/bin/Release/net48/StandIn.exe"

# The installers, under every file name the program's links point at.
cd "$OUT/www"
for f in PsExec SQL2005SP2 SQL2005SP3 SQL2005SP4 SQL2008RTMx86 SQL2008RTMx64 SQL2008SP1x86 \
    SQL2008SP1x64 SQL2008SP2x86 SQL2008SP2x64 SQLEXPR_x86_ENU SQLEXPR_x64_ENU Studio2005x86 \
    Studio2005x64 Studio2008x86 Studio2008x64 NetFx20SP1_x86 dotnetfx35 dotNetFx40_Full_x86_x64 \
    dotnetfx45_full_x86_x64 DP452-KB2901907-x86-x64-AllOS-ENU DP46-KB3045557-x86-x64-AllOS-ENU \
    NDP462-KB3151800-x86-x64-AllOS-ENU NDP47-KB3186497-x86-x64-AllOS-ENU; do
    cp "$STANDIN" "$f.exe"
done
cp "$STANDIN" LiveUpdate/ExtractFile.exe
cp "$STUBS/StandIn/bin/Release/net48/DotNetZip.dll" LiveUpdate/Ionic.Zip.dll
: > "DRAMEVIA Installer.chm"
python3 - "$STANDIN" <<'PY'
import sys, zipfile
exe = open(sys.argv[1], 'rb').read()
iss = "[SdStartup-0]\r\nResult=1\r\n[DlgCdKey-0]\r\nszCDKey=XXXXX-XXXXX-XXXXX-XXXXX-XXXXX\r\n[DlgInstanceName-0]\r\nInstanceName=MSSQLSERVER\r\n[DlgSQLSecurity-0]\r\nLoginMode=-1\r\n[DlgCollation-0]\r\ncollation_name=' '\r\n"
def make(name, files):
    with zipfile.ZipFile(name, 'w') as z:
        for path, data in files.items():
            z.writestr(path, data)
make('MSDE.zip', {'MSDE/setup.exe': exe})
make('SQLServer2000.zip', {'SQLServer2000/x86/setup/setupsql.exe': exe, 'SQLServer2000/sqlcst.iss': iss})
for v in ('8', '81', '10'):
    for a in ('x86', 'x64'):
        make(f'Dotnet35_{v}_{a}Link.zip', {'setup.bat': 'dism /online /enable-feature /featurename:NetFx3\r\n'})
PY

# The programs started by bare name are looked up on PATH, where a script must stand.
for f in certutil.exe sc "sc " osql "osql " sqlcmd xdg-open; do
    printf '#!/bin/sh\nexport STANDIN_NAME="$(basename "$0")"\nexec mono "%s" "$@"\n' "$STANDIN" > "$OUT/path/$f"
    chmod +x "$OUT/path/$f"
done

up() { (exec 3<>"/dev/tcp/127.0.0.1/$1") 2>/dev/null; }
if ! up 18080; then
    setsid nohup python3 -m http.server 18080 --bind 127.0.0.1 --directory "$OUT/www" >"$OUT/www.log" 2>&1 &
fi
bash "$STUBS/kerberos.sh" 2>/dev/null
if ! up 14330; then
    setsid nohup mono "$STUBS/SqlServer/bin/Release/net48/SqlServer.exe" 14330 >"$OUT/sqlserver.log" 2>&1 &
fi
for i in $(seq 50); do up 18080 && up 14330 && break; sleep 0.2; done
