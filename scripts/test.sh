#!/usr/bin/env bash
# Builds the program, the stand-ins and the tests, and runs every test under Mono and Xvfb: each test class in its own
# test process (the program keeps its state in globals and default form instances, as it does for its one user).
set -uo pipefail
cd "$(dirname "$0")/.."
export MONO_IOMAP=all
dotnet build tests/ALNOZA.Tests/ALNOZA.Tests.vbproj -nologo -v q || exit 1
# One X server for the run, on a display number it picks itself (xvfb-run -a can pick a number another run takes too)
coproc XVFB { Xvfb -displayfd 1 -screen 0 1280x1024x24 -nolisten tcp 2>/dev/null; }
read -r display <&"${XVFB[0]}"
export DISPLAY=":$display"
trap 'kill $XVFB_PID 2>/dev/null' EXIT
passed=0; failed=0; skipped=0
for class in $(grep -ho "^Public Class [A-Za-z]*Tests" tests/ALNOZA.Tests/*.vb | awk '{print $3}' | sort); do
  out=$(dotnet test tests/ALNOZA.Tests/ALNOZA.Tests.vbproj --no-build --blame-hang-timeout 180s --filter "FullyQualifiedName~ALNOZA.Tests.$class." 2>&1)
  echo "$out" | grep -E "^\s+Failed |Error Message|^\s+(Assert|System\.)|^\s*-+ [A-Z]|Passed!|Failed!" | head -60
  line=$(echo "$out" | grep -E "(Passed|Failed)! +- " | tail -1)
  if [ -z "$line" ]; then echo "$class: no result"; failed=$((failed + 1)); continue; fi
  f=$(echo "$line" | sed -E 's/.*Failed: *([0-9]+).*/\1/'); p=$(echo "$line" | sed -E 's/.*Passed: *([0-9]+).*/\1/'); s=$(echo "$line" | sed -E 's/.*Skipped: *([0-9]+).*/\1/')
  passed=$((passed + p)); failed=$((failed + f)); skipped=$((skipped + s))
  facts=$(grep -h -c "<Fact" tests/ALNOZA.Tests/$class.vb)
  # a hang aborts the run: every test the class holds must have reported
  if [ $((p + f + s)) -lt "$facts" ]; then echo "$class: aborted, $((facts - p - f - s)) test(s) hung"; failed=$((failed + facts - p - f - s)); fi
done
echo "$passed passed, $failed failed, $skipped skipped"
[ "$failed" -eq 0 ]
