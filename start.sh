#!/usr/bin/env bash
# Builds and starts RightClick under Mono with the stand-ins from stubs/: the shutdown and explorer
# stand-ins first on PATH, the update server stand-in behind http_proxy (its certificate trusted in
# this run's own config folder), and a Mono registry whose "Common Startup" folder lies in this run's
# folder. Under xvfb-run where there is no display.
set -e
top=$(cd "$(dirname "$0")" && pwd)
dotnet build "$top/src" -nologo -v q
dotnet build "$top/stubs/UpdateServer" -nologo -v q
run=${RIGHTCLICK_RUN:-$(mktemp -d)}
keys="$run/registry/LocalMachine/software/microsoft/windows/currentversion/explorer/shell folders"
mkdir -p "$run/Common Startup" "$keys"
export XDG_CONFIG_HOME="$run/config" UPDATE_CERT="$run/updates.example.pfx"
"$top/stubs/UpdateServer/certificate.sh" "$run"
printf '<values>\n<value name="Common Startup"\ntype="string">%s</value>\n</values>\n' "$run/Common Startup" > "$keys/values.xml"
mono "$top/stubs/UpdateServer/bin/Debug/net48/UpdateServer.exe" > "$run/updateserver.log" &
trap 'kill $!' EXIT
echo "RightClick: run folder $run (stand-ins' log: $run/stubs.log)"
export MONO_IOMAP=all MONO_REGISTRY_PATH="$run/registry" PATH="$top/stubs/bin:$PATH" \
  http_proxy=http://127.0.0.1:8123 STUB_LOG="$run/stubs.log"
cd "$top/src/bin/Debug/net48"
if [ -n "$DISPLAY" ]; then mono RightClick.exe; else xvfb-run -a mono RightClick.exe; fi
