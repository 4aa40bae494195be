#!/usr/bin/env bash
# Builds the add-in, starts the stand-in ECB server on 127.0.0.1 and the stand-in Excel with the add-in;
# type formulas such as =XcelPack1() or =XRate("USD";"EUR";"2016-08-01"), Ctrl-D ends. The server stops with it.
set -e
cd "$(dirname "$0")"
out=$(dotnet build src -nologo -v q) || { echo "$out"; exit 1; }
exe=$PWD/stubs/bin/Debug/net48/Excel.exe
# Mono reads no user setting from Excel.exe.config: RateUrl goes into the user's own settings file and
# is pointed at the stand-in ECB server on each start, also after the add-in reset its settings.
cfg=${XDG_DATA_HOME:-$HOME/.local/share}/Excel/Excel.exe_Url_$(printf 'file://%s' "$exe" | sha1sum | cut -c1-40)
mkdir -p "$cfg"
[ -f "$cfg/user.config" ] || echo '<configuration><userSettings><XcelPack1.My.MySettings><setting name="RateUrl" serializeAs="String"><value>http://127.0.0.1:8765/</value></setting></XcelPack1.My.MySettings></userSettings></configuration>' > "$cfg/user.config"
sed -i 's#https://www.ecb.europa.eu/stats/eurofxref/#http://127.0.0.1:8765/#' "$cfg/user.config"
python3 -m http.server 8765 --bind 127.0.0.1 --directory stubs/ecb >/dev/null 2>&1 &
trap "kill $!" EXIT
for i in $(seq 50); do (echo >/dev/tcp/127.0.0.1/8765) 2>/dev/null && break; sleep 0.1; done
MONO_IOMAP=all mono "$exe" src/bin/Debug/net48/XcelPack1.dll
