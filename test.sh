#!/bin/bash
# Builds all 29 programs and the tests, then runs the tests under Mono (as root): ./test.sh
# The programs' registry (HKCU) starts empty in a fresh HOME, which is also the programs' working folder.
set -e
cd "$(dirname "$0")"
export LANG=ja_JP.UTF-8 DISPLAY=${DISPLAY:-:99} MONO_IOMAP=all MONO_CONFIG=$PWD/stubs/gdiplus-print/bin/mono-config
./setup.sh
dotnet build -nologo -v q 学生管理システム.slnx
packages=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')
runner=$packages/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe
passed=0 failed=0
for t in VbTests CsTests; do
  home=$(mktemp -d)
  (cd "$home" && HOME=$home mono "$runner" "$OLDPWD/tests/$t/bin/Debug/net48/$t.dll" -parallel none -noshadow -noappdomain) | tee "$home/$t.log" || true
  read total bad < <(sed -n 's/.*Total: \([0-9]*\), Errors: \([0-9]*\), Failed: \([0-9]*\),.*/\1 \2+\3/p' "$home/$t.log" | tail -1)
  if [ -z "$total" ]; then failed=$((failed + 1)); else passed=$((passed + total - (bad))); failed=$((failed + (bad))); fi
done
echo "$passed passed, $failed failed"
[ "$failed" = 0 ]
