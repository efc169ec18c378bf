#!/usr/bin/env bash
# Builds everything and runs all tests under Mono and Xvfb on a fresh Debian machine.
# Prints the runner's summary and, last, "N passed, N failed".
set -eu
cd "$(dirname "$0")/.."
need=""
for p in mono-devel libmono-system-windows-forms4.0-cil xvfb mariadb-server locales fonts-ipafont-gothic; do
  dpkg -s "$p" >/dev/null 2>&1 || need="$need $p"
done
if [ -n "$need" ]; then
  apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $need >/dev/null
fi
. stubs/locale.sh
export FONTCONFIG_FILE=$PWD/stubs/fonts.conf
bash stubs/db/start.sh fresh
dotnet build tests/H0322MH.Tests/H0322MH.Tests.vbproj -nologo -v q
out=tests/H0322MH.Tests/bin/Debug

rm -f "$out/results.xml"
set +e
(cd "$out" && MONO_IOMAP=all xvfb-run -a -s "-screen 0 1280x1024x24" \
  mono xunit.console.exe H0322MH.Tests.dll -noshadow -parallel none -xml results.xml) | tee /tmp/h0322mh-tests.log
rc=${PIPESTATUS[0]}
set -e
total=$(grep -o 'total="[0-9]*"' "$out/results.xml" | head -1 | grep -o '[0-9]*' || echo 0)
failed=$(grep -o 'failed="[0-9]*"' "$out/results.xml" | head -1 | grep -o '[0-9]*' || echo 0)
skipped=$(grep -o 'skipped="[0-9]*"' "$out/results.xml" | head -1 | grep -o '[0-9]*' || echo 0)
echo "$((total - failed - skipped)) passed, ${failed} failed"
[ "$rc" -eq 0 ] && [ "$total" -gt 0 ]
