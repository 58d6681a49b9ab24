#!/usr/bin/env bash
# Installs what a fresh machine lacks, builds every part into bin/ and runs the tests.
set -euo pipefail
cd "$(dirname "$0")"
need=""
for p in mono-runtime mono-devel libmono-system-windows-forms4.0-cil xvfb xauth socat gcc; do
  dpkg -s "$p" >/dev/null 2>&1 || need="$need $p"
done
if [ -n "$need" ]; then
  apt-get update -qq
  DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $need >/dev/null
fi
dotnet build Suite.slnx -nologo -v q
gcc -shared -fPIC -O2 -o bin/libptyioctl.so stubs/ptyioctl.c -ldl
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
cd tests/bin
# Each part's tests run in a runner of their own: the tools run their own endless loops in the
# test process, which Mono does not end at exit, and two of them in one process would share
# native state. A run is over when its runner prints its summary.
Xvfb :97 -screen 0 1280x1024x24 >/dev/null 2>&1 &
xpid=$!
trap 'kill $xpid 2>/dev/null' EXIT
passed=0; failed=0
for part in Launcher Gsm Modbus Instrument Communicator; do
  log=$(mktemp)
  DISPLAY=:97 MONO_IOMAP=all LD_PRELOAD="$PWD/../../bin/libptyioctl.so" \
    mono "$runner" Tests.dll -noshadow -appdomains denied -namespace "Tests.$part" >"$log" 2>&1 &
  tpid=$!
  for _ in $(seq 1200); do
    grep -q 'Total: [0-9]*, Errors' "$log" && break
    kill -0 $tpid 2>/dev/null || break
    sleep 1
  done
  sleep 1; { kill -9 $tpid; wait $tpid; } 2>/dev/null || true
  grep -v '^ *at \|^\s*$\|GLib\|X locale\|^===\|xUnit.net Console' "$log"
  line=$(grep -o 'Total: [0-9]*, Errors: [0-9]*, Failed: [0-9]*' "$log" | tail -1)
  rm -f "$log"
  if [ -z "$line" ]; then echo "  $part: the runner gave no summary"; failed=$((failed + 1)); continue; fi
  set -- $(echo "$line" | tr -dc '0-9 ')
  echo "  $part: $line"
  passed=$((passed + $1 - $2 - $3)); failed=$((failed + $2 + $3))
done
echo "$passed passed, $failed failed"
[ "$failed" -eq 0 ]
