#!/bin/sh
# Starts SIMRadio on this machine with its stand-ins: the simulator of stubs/SimConnect playing the
# file that SIMCONNECT_STANDIN names (stubs/sim.txt if unset), stubs/ptyserial.so so that a panel's
# port can be a pseudo-terminal, and the ForeFlightAddress setting at 127.0.0.1 first, so that no
# sentence leaves this machine. With no DISPLAY it runs under xvfb-run.
set -e
cd "$(dirname "$0")/.."
dotnet build src/SIMRadio.vbproj -nologo -v q
gcc -shared -fPIC -o stubs/ptyserial.so stubs/ptyserial.c -ldl
exe=$PWD/src/bin/Debug/net48/SIMRadio.exe
# Mono keeps the user's settings in a folder named after the SHA-1 of the program's URL.
dir=${XDG_DATA_HOME:-$HOME/.local/share}/SIMRadio/SIMRadio.exe_Url_$(printf 'file://%s' "$exe" | sha1sum | cut -c1-40)
if ! grep -qs '<value>127.0.0.1</value>' "$dir/user.config"; then
  mkdir -p "$dir"
  cat > "$dir/user.config" <<'XML'
<configuration><configSections><sectionGroup name="userSettings" type="System.Configuration.UserSettingsGroup, System">
<section name="SIMRadio.My.MySettings" type="System.Configuration.ClientSettingsSection, System"/></sectionGroup></configSections>
<userSettings><SIMRadio.My.MySettings><setting name="ForeFlightAddress" serializeAs="String"><value>127.0.0.1</value></setting>
</SIMRadio.My.MySettings></userSettings></configuration>
XML
fi
export SIMCONNECT_STANDIN="${SIMCONNECT_STANDIN:-$PWD/stubs/sim.txt}" LD_PRELOAD="$PWD/stubs/ptyserial.so"
if [ -n "$DISPLAY" ]; then exec mono "$exe"; else exec xvfb-run -a mono "$exe"; fi
