#!/bin/bash
# Start command off Windows (see README): builds the program and the panel stand-in, then runs
# both with only a loopback network, so that no address outside this machine is reached. The
# program runs under Xvfb when no display is set; the stand-in's console stays in this terminal.
set -euo pipefail
root=$(cd "$(dirname "$0")/.." && pwd)
dotnet build "$root/src/industry40.vbproj" -nologo -v q
dotnet build "$root/stubs/PanelServer/PanelServer.vbproj" -nologo -v q
bin=$root/src/bin/Debug/net48
# With MONO_IOMAP=all, C:\DATA\System.log is C:/DATA/System.log under the working folder.
mkdir -p "$bin/C:/DATA"
# Mono reads user settings only from this file: before the first start, the panel is this machine.
settings=$HOME/.local/share/industry40/industry40.exe_Url_$(printf 'file://%s' "$bin/industry40.exe" | sha1sum | cut -c1-40)
if [ ! -f "$settings/user.config" ]; then
  mkdir -p "$settings"
  cat > "$settings/user.config" <<'XML'
<?xml version="1.0" encoding="utf-8"?>
<configuration>
  <userSettings>
    <industry4_0.My.MySettings>
      <setting name="panelIPAddress" serializeAs="String">
        <value>127.0.0.1</value>
      </setting>
    </industry4_0.My.MySettings>
  </userSettings>
</configuration>
XML
fi
exec unshare -n bash -c '
ip link set lo up
if [ -z "${DISPLAY:-}" ]; then
  Xvfb :99 -nolisten tcp >/dev/null 2>&1 & xvfb=$!
  export DISPLAY=:99
fi
cd "$1"
MONO_IOMAP=all mono industry40.exe & program=$!
mono "$2"
# Under Xvfb the program may still run: quitting the stand-in ends it too (quietly if Exit did).
if [ -n "${xvfb:-}" ]; then kill $program 2>/dev/null; wait $program; kill $xvfb; fi
wait' start "$bin" "$root/stubs/PanelServer/bin/Debug/net48/PanelServer.exe"
