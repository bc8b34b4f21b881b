#!/usr/bin/env bash
# Puts the command stand-ins of WindowsCommands.exe (stubs/WindowsCommands) in place, at run time,
# under the names ServiceCheck runs them by: sc, sc.exe, \sc.exe and \SCHTASKS.exe in PATHDIR
# (GetFolderPath(System) is "" under Mono, so System & "\sc.exe" is the plain name "\sc.exe",
# looked up on PATH), explorer.exe in PATHDIR, and /mmc.exe (Process.Start with shell execute maps
# "\mmc.exe" to that path).
# Usage: stubs/commands.sh BINDIR PATHDIR [LOG]; with LOG, what explorer and mmc print is also
# appended to LOG.
set -e
bin=$(cd "$1" && pwd)
dir=$2
log=${3:-/dev/null}
mkdir -p "$dir"
wrap() {
    printf '#!/bin/sh\nmono "%s/WindowsCommands.exe" %s "$@" | tee -a "%s"\n' "$bin" "$2" "$log" > "$1"
    chmod +x "$1"
}
for name in sc sc.exe '\sc.exe' '\SCHTASKS.exe'; do
    command=$(echo "${name#\\}" | sed 's/\.exe$//' | tr A-Z a-z)
    printf '#!/bin/sh\nexec mono "%s/WindowsCommands.exe" %s "$@"\n' "$bin" "$command" > "$dir/$name"
    chmod +x "$dir/$name"
done
wrap "$dir/explorer.exe" explorer
wrap /mmc.exe mmc
