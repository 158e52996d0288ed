#!/usr/bin/env bash
# Builds every part in AlveRa.sln, then runs each test project under Mono in one Xvfb.
# Usage: bash build.sh          (build and test)
set -uo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all DOTNET_CLI_TELEMETRY_OPTOUT=1 DOTNET_NOLOGO=1
dotnet build AlveRa.sln -nologo -v:q || { echo "build failed"; exit 1; }
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
# one X server for every test project, kept as it is between them (-noreset); ready once it has
# written its display number
xdisplay=$(mktemp)
Xvfb -displayfd 3 -screen 0 1280x1024x24 -noreset -nolisten tcp 3>"$xdisplay" 2>/dev/null &
xvfb=$!; trap 'kill $xvfb; rm -f "$xdisplay"' EXIT
for _ in $(seq 100); do [[ -s $xdisplay ]] && break; sleep 0.1; done
export DISPLAY=:$(cat "$xdisplay")
passed=0; failed=0; status=0
# Runs one test project. Mono can hang unloading the test domain after every test has run and
# "Finished:" is written (its timer thread aborted mid-sort): a minute after that, it is stopped.
# Stopped as well after 15 minutes.
run_tests() {
  local log pid t=0; log=$(mktemp)
  mono "$runner" "$1" -noshadow >"$log" 2>&1 & pid=$!
  while kill -0 $pid 2>/dev/null && ! grep -q "Finished:" "$log" && ((t++ < 900)); do sleep 1; done
  for _ in $(seq 60); do kill -0 $pid 2>/dev/null || break; sleep 1; done
  kill -9 $pid 2>/dev/null; wait $pid; cat "$log"; rm -f "$log"
}
for dll in tests/*/bin/Debug/net48/*.Tests.dll; do
  # now and then Mono's first connection to the display fails, and with it every test, or Mono
  # crashes (in its font code) before it has failed a test or finished: run again, up to twice
  for _ in 1 2 3; do
    out=$(run_tests "$dll")
    if ! grep -q "Could not open display" <<<"$out" && grep -qE "\[FAIL\]|Finished:" <<<"$out"; then break; fi
  done
  echo "$out"
  line=$(grep -o 'Total: [0-9]*, Errors: [0-9]*, Failed: [0-9]*, Skipped: [0-9]*' <<<"$out" | tail -1)
  read -r t e f s < <(sed 's/[^0-9 ]//g' <<<"$line")
  if [[ -z $line ]]; then
    # Mono can time out or abort unloading a test domain (finalizing forms) after every test has
    # run and reported; that alone is no failure
    grep -q "Finished:" <<<"$out" && ! grep -q "\[FAIL\]" <<<"$out" && { echo "(all tests ran; Mono failed unloading them)"; continue; }
    status=1; continue
  fi
  passed=$((passed + t - e - f - s)); failed=$((failed + e + f))
  (( e + f > 0 )) && status=1
done
echo "Tests: $passed passed, $failed failed"
exit $status
