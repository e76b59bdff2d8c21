#!/usr/bin/env bash
# Starts the program as its users run it, with the stand-ins of stubs/ (README.md): builds it, lays
# the report placeholders under the names the code asks for in the working folder .run/app, and
# runs it with Mono under the Macedonian locale (on a display of Xvfb's when there is none).
set -euo pipefail
root=$(cd "$(dirname "$0")/.." && pwd)
bash "$root/stubs/services.sh"
dotnet build "$root/src/CybeLio.vbproj" -nologo -v q >/dev/null
app="$root/.run/app"
mkdir -p "$app"
for report in "$root"/reports/*.rpt; do
  name=$(basename "$report")
  cp "$report" "$app/J:\\Reports\\$name"
  cp "$report" "$app/C:\\Pelvovex\\AlteVioAdm\\$name"
done
if [ -z "${DISPLAY:-}" ]; then
  Xvfb :77 -screen 0 1280x1024x24 >/dev/null 2>&1 &
  export DISPLAY=:77
  sleep 1
fi
cd "$app"
LANG=mk_MK.UTF-8 exec mono "$root/src/bin/Debug/net48/CybeLio.exe"
