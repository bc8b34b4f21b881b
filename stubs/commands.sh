#!/usr/bin/env bash
# Puts the command stand-ins of WindowsCommands.exe (stubs/WindowsCommands) in place, at run time,
# under the names ServiceCheck runs them by, in PATHDIR: sc, sc.exe, explorer.exe, and for
# GetFolderPath(System) & "\sc.exe" (GetFolderPath is "" under Mono) both \sc.exe and sc.exe, as
# Mono finds "\sc.exe" on PATH under that very name and then runs it with "\" turned to "/"; the
# same for \SCHTASKS.exe and SCHTASKS.exe. Process.Start with shell execute maps "\mmc.exe" to
# /mmc.exe, which is put there.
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
for name in sc sc.exe '\sc.exe' SCHTASKS.exe '\SCHTASKS.exe'; do
    command=$(echo "${name#\\}" | sed 's/\.exe$//' | tr A-Z a-z)
    printf '#!/bin/sh\nexec mono "%s/WindowsCommands.exe" %s "$@"\n' "$bin" "$command" > "$dir/$name"
    chmod +x "$dir/$name"
done
wrap "$dir/explorer.exe" explorer
wrap /mmc.exe mmc
