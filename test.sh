#!/usr/bin/env bash
# Builds every project, installs what this machine lacks (stubs/setup.sh) and runs every test
# project under Xvfb with Mono. The last line reads "N passed, N failed".
set -euo pipefail
cd "$(dirname "$0")"
dotnet build OfficeUIEditor.sln -nologo -v q
stubs/setup.sh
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
  (cd "$out" && timeout 1800 xvfb-run -a -s "-screen 0 1280x1024x24" mono xunit.console.exe "$name.dll" -noshadow -parallel none -nologo) | tee "/tmp/$name.log"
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
