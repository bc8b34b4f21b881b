#!/usr/bin/env bash
# Starts ServiceCheck under Mono on the current DISPLAY, building it first when a source is newer.
set -e
root=$(cd "$(dirname "$0")" && pwd)
bin=$root/src/bin/Debug
if [ ! -f "$bin/ServiceCheck.exe" ] || [ -n "$(find "$root/src" "$root/stubs" -type f -newer "$bin/ServiceCheck.exe" -not -path '*/bin/*' -not -path '*/obj/*' | head -n 1)" ]; then
    dotnet build "$root/src/ServiceCheck.vbproj" -nologo -v quiet
fi
"$root/stubs/commands.sh" "$bin" "$bin/commands"
cd "$bin"
# The code joins paths with "\"; frmKillProcesses ends its list with Console.ReadLine().
PATH="$bin/commands:$PATH" MONO_IOMAP=all exec mono ServiceCheck.exe "$@" < /dev/null
