#!/bin/bash
# Builds MT0230 and its tests, starts the stand-in services, and runs each test in a process of its own
# (the program's module holds one instance of each shared form per process) under Xvfb.
set -u
cd "$(dirname "$0")/.."
bash stubs/services.sh >/dev/null || exit 1
dotnet build tests/MT0230.Tests.vbproj -v q -nologo || exit 1
bin=tests/bin/Debug/net48
passed=0; failed=0
for test in $(awk '/^Public Class/{c=$3} /<Fact>/{f=1; next} f&&/Public Sub/{sub(/\(.*/,"",$3); print "MT0230.Tests." c "." $3; f=0}' tests/*Tests.vb); do
  if MONO_IOMAP=all timeout 300 xvfb-run -a mono $bin/xunit.console.exe $bin/MT0230.Tests.dll -method "$test" -noappdomain -noshadow -nologo > /tmp/mt0230_test.log 2>&1 \
     && grep -q "Failed: 0" /tmp/mt0230_test.log; then
    passed=$((passed + 1)); echo "PASS $test"
  else
    failed=$((failed + 1)); echo "FAIL $test"; cat /tmp/mt0230_test.log
  fi
done
echo "$passed passed, $failed failed"
[ "$failed" -eq 0 ]
