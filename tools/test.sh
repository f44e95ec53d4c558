#!/usr/bin/env bash
# Builds the station and runs its tests under Xvfb with openbox, against the local MariaDB.
source "$(dirname "$0")/setup.sh"
cd "$root"

dotnet build tests/IDEALPR.Tests -c Release -nologo -v q
out="$root/tests/IDEALPR.Tests/bin/Release/net48"
rm -rf "$out/Log" "$out/Camera" "$out/Image"
# The tests use a database of their own, so the station's records stay as they are.
sed 's/^NAME=IDEALPR$/NAME=IDEALPR_TEST/' src/IDEALPR.ini > "$out/IDEALPR.ini"
mysql -uroot -e "DROP DATABASE IF EXISTS IDEALPR_TEST"
sed 's/IDEALPR/IDEALPR_TEST/g' src/Database/IDEALPR.sql | mysql -uroot

serial_pairs "$out"
trap 'kill $(jobs -p) 2>/dev/null || true' EXIT

runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
set +e
xvfb-run -a -s "-screen 0 1280x1024x24" bash -c \
  "openbox >/dev/null 2>&1 & sleep 1; cd '$out' && LD_PRELOAD='$root/build/ptyserial.so' MONO_IOMAP=all mono '$runner' IDEALPR.Tests.dll -parallel none -noshadow" \
  | tee "$root/build/test.log"
rc=${PIPESTATUS[0]}
set -e

summary=$(grep -o 'Total: [0-9]*, Errors: [0-9]*, Failed: [0-9]*, Skipped: [0-9]*' "$root/build/test.log" | tail -1)
if [ -n "$summary" ]; then
  read -r total errors failed skipped <<< "$(echo "$summary" | tr -dc '0-9 ')"
  echo "$((total - failed - skipped)) passed, $((failed + errors)) failed"
fi
exit "$rc"
