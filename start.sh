#!/usr/bin/env bash
# Starts the editor under Mono, building it first when needed; arguments are files to open.
set -euo pipefail
root="$(cd "$(dirname "$0")" && pwd)"
exe="$root/002_OfficeUIEditor/src/bin/Debug/net48/OfficeUIEditor.exe"
if [ ! -f "$exe" ] || [ -n "$(find "$root/001_MelraLorOfficeDocument" "$root/002_OfficeUIEditor" "$root/stubs" \
     -newer "$exe" -type f -not -path '*/bin/*' -not -path '*/obj/*' -print -quit)" ]; then
  dotnet build "$root/OfficeUIEditor.sln" -nologo -v q
fi
"$root/stubs/setup.sh"
files=()
for f in "$@"; do files+=("$(realpath -m "$f")"); done
cd "$(dirname "$exe")"
export MONO_IOMAP=all
if [ -n "${DISPLAY:-}" ]; then
  exec mono "$exe" "${files[@]}"
else
  exec xvfb-run -a -s "-screen 0 1280x1024x24" mono "$exe" "${files[@]}"
fi
