#!/usr/bin/env bash
# Installs what this machine lacks, builds every project and runs every test project under
# Xvfb with Mono. The last line reads "N passed, N failed".
set -euo pipefail
cd "$(dirname "$0")"
missing=()
for pkg in mono-complete libgdiplus xvfb xauth; do
  dpkg -s "$pkg" >/dev/null 2>&1 || missing+=("$pkg")
done
if [ ${#missing[@]} -gt 0 ]; then
  SUDO=""; [ "$(id -u)" -ne 0 ] && SUDO="sudo"
  $SUDO apt-get update -qq
  DEBIAN_FRONTEND=noninteractive $SUDO apt-get install -y -qq "${missing[@]}" >/dev/null
fi
dotnet build OfficeUIEditor.sln -nologo -v q
runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net472"
export MONO_IOMAP=all
passed=0; failed=0
for proj in $(dotnet sln OfficeUIEditor.sln list | grep "^tests/" | tr "\\" /); do
  name=$(basename "$proj" .vbproj)
  out="$(dirname "$proj")/bin/Debug/net48"
  # The runner is copied beside the tests so that the program's files (data, settings) are
  # found where My.Application.Info.DirectoryPath points.
  cp "$runner"/* "$out"/
  set +e
  (cd "$out" && xvfb-run -a -s "-screen 0 1280x1024x24" mono xunit.console.exe "$name.dll" -noshadow -parallel none -nologo) | tee "/tmp/$name.log"
  set -e
  line=$(grep -E "Total: [0-9]+" "/tmp/$name.log" | tail -1)
  total=$(echo "$line" | sed -E 's/.*Total: ([0-9]+).*/\1/')
  errs=$(echo "$line" | sed -E 's/.*Errors: ([0-9]+).*/\1/')
  fail=$(echo "$line" | sed -E 's/.*Failed: ([0-9]+).*/\1/')
  skip=$(echo "$line" | sed -E 's/.*Skipped: ([0-9]+).*/\1/')
  [ -z "$line" ] && { total=0; errs=1; fail=0; skip=0; }
  passed=$((passed + total - fail - skip)); failed=$((failed + fail + errs))
done
echo "$passed passed, $failed failed"
[ "$failed" -eq 0 ]
