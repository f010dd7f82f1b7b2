#!/usr/bin/env bash
# Builds both parts and the tests, makes a fresh test database, runs every test under Mono and
# Xvfb, and ends with one line "N passed, N failed".
set -e
here="$(cd "$(dirname "$0")" && pwd)"
export PATH="$here/../stubs/CashDrawer:$here/../stubs/Explorer:$PATH" MONO_IOMAP=all DRC_TEST_DB="${DRC_TEST_DB:-drcenter_test}"
dotnet build "$here/Tests.vbproj" -nologo -v q -clp:ErrorsOnly
su postgres -c "dropdb --if-exists $DRC_TEST_DB" 2>/dev/null || true
bash "$here/../stubs/SqlServer/start.sh" "$DRC_TEST_DB"
bin="$here/bin/Debug/net48"
# The runner sits beside the program so that My.Application.Info.DirectoryPath is its folder.
find ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48 -maxdepth 1 -type f -exec cp -u {} "$bin/" \;
log=$(mktemp)
set +e
xvfb-run -a -n $((100 + RANDOM % 800)) mono "$bin/xunit.console.exe" "$bin/Tests.dll" -appdomains denied -parallel none -noshadow "$@" | tee "$log"
rc=${PIPESTATUS[0]}
line=$(grep -E "^=== TEST EXECUTION SUMMARY|Total: " "$log" | tail -1)
total=$(sed -nE 's/.*Total: ([0-9]+).*/\1/p' <<<"$line"); failed=$(sed -nE 's/.*Failed: ([0-9]+).*/\1/p' <<<"$line")
skipped=$(sed -nE 's/.*Skipped: ([0-9]+).*/\1/p' <<<"$line")
echo "$(( ${total:-0} - ${failed:-0} - ${skipped:-0} )) passed, ${failed:-0} failed"
[ "$rc" = 0 ] && [ "${total:-0}" -gt 0 ]
