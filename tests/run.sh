#!/bin/bash
# Builds the whole solution and runs every test project with xunit's console runner under Mono.
# Starts what the tests need (Xvfb for the Windows Forms parts, an SMTP server for 009) and ends with "N passed, N failed".
cd "$(dirname "$0")/.."
export MONO_IOMAP=all
if ! dotnet build All.sln -nologo -v q; then echo "0 passed, 1 failed"; exit 1; fi
pids=()
if [ -z "${DISPLAY:-}" ]; then
  Xvfb :99 -screen 0 1024x768x24 -nolisten tcp >/dev/null 2>&1 & pids+=($!)
  export DISPLAY=:99
fi
export MAILDIR="${MAILDIR:-$(mktemp -d)}"
/usr/bin/python3 -m aiosmtpd -n -l 127.0.0.1:25 -c aiosmtpd.handlers.Mailbox "$MAILDIR" >/dev/null 2>&1 & pids+=($!)
sleep 2
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe)
out=$(mktemp)
for dll in tests/*/bin/Debug/net48/*.Tests.dll; do
  mono "$runner" "$dll" -nologo -noshadow 2>&1 | tee -a "$out"
done
kill "${pids[@]}" 2>/dev/null
awk '/ Total: /{ gsub(",", ""); for (i = 1; i <= NF; i++) { if ($i == "Total:") t += $(i+1); if ($i == "Errors:") e += $(i+1); if ($i == "Failed:") f += $(i+1); if ($i == "Skipped:") s += $(i+1) } }
     END { printf "%d passed, %d failed\n", t - f - e - s, f + e; exit (f + e > 0 || t == 0) }' "$out"
