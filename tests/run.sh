#!/bin/bash
# Builds the preload library (stubs/ptyioctl.c) and runs the tests with it under Xvfb. Now and then
# Mono's Windows Forms in the test host can't open the X display (seen about once in twenty runs here,
# never in the program itself); only such a run is repeated, three tries in all. A test that hangs (a
# message box that waits for a click) fails the run after two minutes.
cd "$(dirname "$0")/.."
gcc -shared -fPIC -o stubs/ptyioctl.so stubs/ptyioctl.c -ldl || exit 1
log=$(mktemp)
for try in 1 2 3; do
    LD_PRELOAD=$PWD/stubs/ptyioctl.so xvfb-run -a dotnet test tests --blame-hang-timeout 2m 2>&1 | tee "$log"
    status=${PIPESTATUS[0]}
    grep -q "Could not open display" "$log" || break
done
rm -f "$log"
exit $status
