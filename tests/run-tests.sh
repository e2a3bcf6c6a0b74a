#!/usr/bin/env bash
# Builds every part, the stand-ins and the tests, then runs the tests under Mono.
# Windows Forms needs a display: xvfb-run -a bash tests/run-tests.sh
set -eu
top=$(cd "$(dirname "$0")/.." && pwd)
dotnet build "$top/HPLC.sln" -nologo -v q
gcc -shared -fPIC -O2 -o "$top/bin/ptyshim.so" "$top/stubs/SerialLine/ptyshim.c" -ldl
gcc -shared -fPIC -O2 -o "$top/bin/libuser32.so" "$top/stubs/User32/user32.c" -lX11 -lXtst
export LD_PRELOAD=$top/bin/ptyshim.so LD_LIBRARY_PATH=$top/bin LANG=ja_JP.UTF-8 MONO_IOMAP=all
runner=$(find "${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3" -name xunit.console.exe -path '*net472*' | head -1)
cd "$top/tests/bin"
mono "$runner" HPLC.Tests.dll -noshadow -parallel none "$@"
