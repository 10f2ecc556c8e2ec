#!/usr/bin/env bash
# Builds Contexter and the stand-ins in stubs/, then starts the program (bash run.sh),
# loads stubs/sample.reg into the registry (bash run.sh sample) or runs the tests
# (bash run.sh test, under a display or xvfb-run; the tests get a registry and a home of their own).
set -e
cd "$(dirname "$0")"
out=src/bin/Debug/net48
dotnet build -nologo -v q src/Contexter.vbproj
dotnet build -nologo -v q stubs/regedit/regedit.vbproj
chmod +x stubs/bin/regedit.exe
for stub in shell32 user32; do gcc -shared -fPIC -o $out/lib$stub.so stubs/$stub.c -l:libgdiplus.so.0; done
export PATH="$PWD/stubs:$PWD/stubs/bin:$PATH" MONO_IOMAP=all LANG=sv_SE.UTF-8
case "${1:-start}" in
start) exec mono $out/Contexter.exe ;;
sample) exec mono stubs/bin/regedit.exe /s stubs/sample.reg ;;
test)
    dotnet build -nologo -v q tests/Contexter.Tests.vbproj
    cp $out/libshell32.so $out/libuser32.so tests/bin/Debug/net48/
    runner=~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe
    export HOME=$(mktemp -d)
    export MONO_REGISTRY_PATH=$HOME/registry
    exec mono $runner tests/bin/Debug/net48/Contexter.Tests.dll -noshadow -parallel none ;;
esac
