#!/usr/bin/env bash
# Builds, serves the site on 127.0.0.1:8081 over a fresh test database (schema only) and runs the
# VB tests under Mono with NUnit's console runner. Exits non-zero when a test fails.
set -euo pipefail
cd "$(dirname "$0")"
# The test site's web root: the built site, with web.config pointing at the test database.
root=/tmp/nurse-station-test-site
rm -rf "$root" && mkdir -p "$root"
ln -s "$PWD/src/bin" "$PWD/src/Scripts" "$root/"
sed 's/Database=nursestation;/Database=nursestation_test;/' src/web.config > "$root/web.config"

PORT=8081 FASTCGI_PORT=9001 DB=nursestation_test SAMPLE_DATA=no WEB_ROOT="$root" ./start.sh
trap 'kill $(cat /tmp/nurse-station-8081/*.pid) 2>/dev/null || true' EXIT

dotnet build tests/Tests.vbproj -nologo -v:q
runner=$(find "${NUGET_PACKAGES:-$HOME/.nuget/packages}/nunit.consolerunner/3.16.3" -name nunit3-console.exe)
SITE_URL=http://127.0.0.1:8081 \
DB_CONNECTION="Host=127.0.0.1;Port=5432;Database=nursestation_test;Username=nursestation;Password=nursestation" \
    mono "$runner" tests/bin/Tests.dll --noresult
