#!/usr/bin/env bash
# Builds every project and runs every test assembly under Mono and Xvfb; ends with the line "N passed, N failed".
set -uo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all
# Run script starts wscript.exe, the Windows Script Host stand-in.
export PATH="$PWD/stubs/wscript:$PATH"
# Mono's file dialogs open on ~/Desktop and stop on a message box where it is missing.
mkdir -p ~/Desktop
dotnet build Ralvetro.slnx -nologo -v q || exit 1
if [ -z "${DISPLAY:-}" ]; then
  Xvfb :97 -screen 0 1280x1024x24 >/dev/null 2>&1 &
  xvfb=$!
  trap 'kill $xvfb' EXIT
  export DISPLAY=:97
  sleep 2
fi
# Printing goes to the PDF printer of printer-driver-cups-pdf (jobs land in ~/PDF); cupsd is started
# here, as nothing else starts it on this machine.
if command -v cupsd >/dev/null && ! lpstat -r 2>/dev/null | grep -q "is running"; then
  cupsd
  for i in $(seq 50); do lpstat -r 2>/dev/null | grep -q "is running" && break; sleep 0.2; done
fi
if command -v cupsd >/dev/null; then
  lpadmin -p PDF -E -v cups-pdf:/ -m lsb/usr/cups-pdf/CUPS-PDF_opt.ppd 2>/dev/null && lpadmin -d PDF
fi
runner=~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48
passed=0 failed=0
for dll in tests/*/bin/*.Tests.dll; do
  # The runner starts from the test's folder, so the program finds its data files beside the
  # executable there.
  cp -n "$runner"/xunit.* "$(dirname "$dll")"/
  out=$(timeout 1800 mono "$(dirname "$dll")"/xunit.console.exe "$dll" -noshadow 2>&1 | tr -d '\0')
  grep -a -E '\[FAIL\]|^\s+(Assert|Expected|Actual)|Total:' <<<"$out"
  totals=$(grep -a -o 'Total: [0-9]*, Errors: [0-9]*, Failed: [0-9]*, Skipped: [0-9]*' <<<"$out" | tail -1)
  read -r total errors fails skipped < <(tr -dc '0-9 ' <<<"$totals" | tr -s ' ')
  if [ -z "${total:-}" ]; then echo "$dll: no totals"; failed=$((failed + 1)); continue; fi
  passed=$((passed + total - fails - skipped))
  failed=$((failed + fails + errors))
done
echo "$passed passed, $failed failed"
[ "$failed" -eq 0 ] && [ "$passed" -gt 0 ]
