#!/usr/bin/env bash
# Installs what a fresh machine lacks, builds every part into bin/ and runs the tests.
set -euo pipefail
cd "$(dirname "$0")"
need=""
for p in mono-runtime mono-devel libmono-system-windows-forms4.0-cil xvfb xdotool socat gcc procps; do
  dpkg -s "$p" >/dev/null 2>&1 || need="$need $p"
done
if [ -n "$need" ]; then
  apt-get update -qq
  DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $need >/dev/null
fi
dotnet build Suite.slnx -nologo -v q
gcc -shared -fPIC -O2 -o bin/libptyioctl.so stubs/ptyioctl.c -ldl
# The launcher starts each tool by its name and waits while a process of that name runs. Mono
# names a process after its binary, so each tool gets bin/NAME, a runner that runs it under a
# link (or copy) of the Mono runtime bearing the tool's name, in bin/runners.
mono_bin=$(readlink -f "$(command -v mono-sgen)")
mkdir -p bin/runners
for tool in BOOT_18F BY11250_Config_Editor BY11250_Instrument Modbus_Communicator GSM_Commander hercules_3-2-8; do
  runner=bin/$tool assembly='$here/'$tool.exe
  [ "$tool" = hercules_3-2-8 ] && runner=bin/$tool.exe assembly='$here/runners/'$tool.exe
  ln -f "$mono_bin" "bin/runners/$tool" 2>/dev/null || cp -f "$mono_bin" "bin/runners/$tool"
  printf '#!/bin/sh\n# Runs %s under the Mono runtime named after it, so that it is found by its name.\nhere=$(dirname "$0")\nexec "$here/runners/%s" "%s" "$@"\n' "$tool" "$tool" "$assembly" > "$runner"
  chmod +x "$runner"
done
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
cd tests/bin
# Each part's tests run in a runner of their own: the tools run their own endless loops in the
# test process, which Mono does not end at exit, and two of them in one process would share
# native state. A run is over when its runner prints its summary. The config editor's start
# cases run one a runner: the program ends the process once its message box closes, and two
# programs' message boxes in one process do not mix. So does each closing case: the program ends,
# and the Instrument's End ends the process, which is what that case waits for.
# One X server for every runner, kept from resetting each time a runner ends.
Xvfb :97 -noreset -screen 0 1280x1024x24 >/dev/null 2>&1 &
xpid=$!
trap 'kill $xpid 2>/dev/null' EXIT
for _ in $(seq 30); do [ -S /tmp/.X11-unix/X97 ] && break; sleep 1; done
passed=0; failed=0
starts=$(sed -n 's/.*Public Sub \(Starting_[A-Za-z_]*\)().*/EditorStart.EditorStartTests.\1/p' ../EditorStartTests.vb)
closes=$(sed -n 's/.*Public Sub \(Closing_[A-Za-z_]*\)().*/Closing.ClosingTests.\1/p' ../ClosingTests.vb)
for part in Launcher Gsm Modbus Instrument Communicator Boot Editor Configurator $starts $closes; do
  log=$(mktemp)  # kept as tests/bin/PART.log, stack traces included
  filter="-namespace Tests.$part"; case $part in *.*) filter="-method Tests.$part";; esac
  for try in 1 2; do  # a runner that could not reach the X server runs once more
    # A large nursery collects seldom: a file a program leaves open is still open at its next step,
    # as whenever no collection falls between, rather than closed behind its back by one.
    DISPLAY=:97 MONO_IOMAP=all MONO_GC_PARAMS=nursery-size=128m LD_PRELOAD="$PWD/../../bin/libptyioctl.so" \
      mono --debug "$runner" Tests.dll -noshadow -appdomains denied $filter >"$log" 2>&1 &
    tpid=$!
    for _ in $(seq 1200); do
      grep -q 'Total: [0-9]*, Errors' "$log" && break
      kill -0 $tpid 2>/dev/null || break
      sleep 1
    done
    sleep 1; { pkill -9 -P $tpid; kill -9 $tpid; } 2>/dev/null || true
    rc=0; wait $tpid 2>/dev/null || rc=$?
    pkill -9 -f 'socat pty,raw,echo=0,link=/dev/ttyUSB1' || true  # left by a process that ended itself
    grep -q 'Could not open display' "$log" || break
  done
  grep -v '^ *at \|^\s*$\|GLib\|X locale\|^===\|xUnit.net Console' "$log"
  line=$(grep -o 'Total: [0-9]*, Errors: [0-9]*, Failed: [0-9]*' "$log" | tail -1 || true)
  mv -f "$log" "$part.log"
  if [ -z "$line" ] && [ $rc -eq 0 ] && grep -q '^Closing while polling.$' "$part.log"; then
    echo "  $part: the program ended the process"; passed=$((passed + 1)); continue
  fi
  if [ -z "$line" ]; then echo "  $part: the runner gave no summary"; failed=$((failed + 1)); continue; fi
  set -- $(echo "$line" | tr -dc '0-9 ')
  echo "  $part: $line"
  passed=$((passed + $1 - $2 - $3)); failed=$((failed + $2 + $3))
done
echo "$passed passed, $failed failed"
[ "$failed" -eq 0 ]
