#!/usr/bin/env bash
# Runs each test of tests/PartPreview.Tests in a process of its own (the program keeps state in
# shared fields and default form instances), from the program's folder bin/, on the current X
# display. Prints "N passed, N failed"; fails when a test fails.
cd "$(dirname "$0")/../bin" || exit 1
export MONO_IOMAP=all
passed=0
failed=0
tests=$(awk '/Public Class/ { c = $3 } /<Fact/ { f = 1 } /Public Sub/ && f { sub(/\(.*/, "", $3); print "PartPreview.Tests." c "." $3; f = 0 }' ../tests/PartPreview.Tests/*.vb)
for t in ${1:-$tests}; do
    # Output goes to a file: programs that a test starts may outlive it.
    timeout 300 mono xunit.console.exe PartPreview.Tests.dll -method "$t" -noappdomain -nologo > test.log 2>&1
    out=$(cat test.log)
    if echo "$out" | grep -q "Total: 1, Errors: 0, Failed: 0"; then
        passed=$((passed + 1)); echo "PASS $t"
    else
        failed=$((failed + 1)); echo "FAIL $t"; echo "$out" | tail -n 30
    fi
done
echo "$passed passed, $failed failed"
[ "$failed" -eq 0 ]
