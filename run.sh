#!/usr/bin/env bash
# Builds the program and the stand-ins in stubs/, then runs the given command with Mono's
# environment for them, e.g. `./run.sh mono src/bin/Debug/net48/GJPSSGUtility.exe`.
set -e
root=$(cd "$(dirname "$0")" && pwd)
lib="$root/stubs/lib"
mkdir -p "$lib"
cc -shared -fPIC -o "$lib/libFreeImage.so" "$root/stubs/FreeImage/FreeImage.c" -Wl,--no-as-needed -l:libfreeimage.so.3 -ldl
cc -shared -fPIC -o "$lib/libgdi32.so" "$root/stubs/gdi32/gdi32.c" -l:libgdiplus.so.0
cc -shared -fPIC -o "$lib/libuser32.so" "$root/stubs/user32/user32.c"
cc -DGAME='"GRID"' -o "$root/stubs/games/grid/GRID" "$root/stubs/games/game.c"
cc -DGAME='"DiRT"' -o "$root/stubs/games/dirt/DiRT" "$root/stubs/games/game.c"
dotnet build -nologo -v q -clp:ErrorsOnly "$root/stubs/System.Deployment" -o "$lib"
dotnet build -nologo -v q -clp:ErrorsOnly "$root/src"
# Mono maps the program's "\" paths; its managed watcher sees changes the inotify one misses.
export MONO_IOMAP=all MONO_MANAGED_WATCHER=1
export MONO_PATH="$lib${MONO_PATH:+:$MONO_PATH}" LD_LIBRARY_PATH="$lib${LD_LIBRARY_PATH:+:$LD_LIBRARY_PATH}"
export PATH="$root/stubs/bin:$PATH"
exec "$@"
