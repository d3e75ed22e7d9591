#!/usr/bin/env bash
# Builds every project and runs the tests under Mono against a fresh test database.
set -euo pipefail
cd "$(dirname "$0")/.."
export MONO_IOMAP=all
bash scripts/db.sh --fresh inovar_test
dotnet build AcoesDisciplinares.sln -nologo -v q -clp:ErrorsOnly
dll=tests/AcoesDisciplinares.Tests/bin/Debug/net48/AcoesDisciplinares.Tests.dll
if [ ! -f "$dll" ]; then echo "no test project built yet"; exit 0; fi
runner=$(ls -d ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48 2>/dev/null || true)
out=$(mktemp)
set +e
LANG=pt_PT.UTF-8 mono "$runner/xunit.console.exe" "$dll" -noshadow -appdomains required 2>&1 | tee "$out"
rc=${PIPESTATUS[0]}
set -e
line=$(grep -E "Total: [0-9]+, Errors: [0-9]+, Failed: [0-9]+" "$out" | tail -1 || true)
if [ -n "$line" ]; then
  total=$(sed -E 's/.*Total: ([0-9]+).*/\1/' <<<"$line"); failed=$(sed -E 's/.*Failed: ([0-9]+).*/\1/' <<<"$line")
  skipped=$(sed -E 's/.*Skipped: ([0-9]+).*/\1/' <<<"$line")
  echo "$((total - failed - skipped)) passed, $failed failed, $skipped skipped"
fi
exit "$rc"
