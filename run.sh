#!/usr/bin/env bash
# Builds the program and the stand-ins in stubs/, then runs the given command with Mono's
# environment for them, e.g. `./run.sh mono src/bin/Debug/net48/GJPSSGUtility.exe`.
set -e
root=$(cd "$(dirname "$0")" && pwd)
mkdir -p "$root/stubs/lib"
dotnet build -nologo -v q -clp:ErrorsOnly "$root/stubs/System.Deployment" -o "$root/stubs/lib"
dotnet build -nologo -v q -clp:ErrorsOnly "$root/src"
# Mono maps the program's "\" paths; its managed watcher sees changes the inotify one misses.
export MONO_IOMAP=all MONO_MANAGED_WATCHER=1
export MONO_PATH="$root/stubs/lib${MONO_PATH:+:$MONO_PATH}"
exec "$@"
