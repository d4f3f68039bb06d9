#!/usr/bin/env bash
# Builds RemoteMapper and its stand-ins (see README.md).
#   ./build.sh         build the program into out/app
#   ./build.sh test    build and run the tests (under Xvfb); ends with "N passed, N failed"
#   ./build.sh start   build and start the program (under Xvfb when there is no display)
set -euo pipefail
cd "$(dirname "$0")"
export PATH="$PWD/stubs/cmd:$PATH"   # the cmd.exe stand-in

build() { # project, output folder: the .NET build, then the native stand-ins beside it
  dotnet build "$1" -o "$2" -nologo -v q
  gcc -shared -fPIC -o "$2/libmpr.so" stubs/native/mpr.c
  gcc -shared -fPIC -o "$2/libkernel32.so" stubs/native/kernel32.c
}

case "${1:-build}" in
  build) build src out/app ;;
  start)
    build src out/app
    if [ -n "${DISPLAY:-}" ]; then exec mono out/app/RemoteMapper.exe; fi
    exec xvfb-run -a -s "-screen 0 1024x768x24" mono out/app/RemoteMapper.exe ;;
  test)
    build tests/RemoteMapper.Tests out/tests
    runner="$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
    status=0
    timeout 900 xvfb-run -a mono "$runner" out/tests/RemoteMapper.Tests.dll -noshadow -parallel none > out/tests/result.txt 2>&1 || status=$?
    cat out/tests/result.txt
    awk '/Total:/ { gsub(",", ""); failed = $5 + $7; print $3 - failed - $9 " passed, " failed " failed" }' out/tests/result.txt
    exit "$status" ;;
  *) echo "usage: $0 [build|test|start]" >&2; exit 2 ;;
esac
