#!/usr/bin/env bash
# The test command: builds ServiceCheck, its stand-ins and the tests, then runs the tests under Mono
# inside xvfb-run, with a HOME, a registry and command stand-ins of their own. It ends with the line
# "N passed, N failed" and exits non-zero on a failure. An argument runs only the tests whose
# names contain it.
set -e
root=$(cd "$(dirname "$0")/.." && pwd)
dotnet build "$root/tests/ServiceCheck.Tests.vbproj" -nologo -v quiet
bin=$root/tests/bin/Debug
work=$(mktemp -d)
trap 'rm -rf "$work"' EXIT
"$root/stubs/commands.sh" "$bin" "$work/commands" "$work/commands.log"
cd "$bin"
HOME=$work TMPDIR=$work MONO_REGISTRY_PATH=$work/registry MONO_IOMAP=all COMMANDS_LOG=$work/commands.log PATH="$work/commands:$PATH" \
    xvfb-run -a mono ServiceCheck.Tests.exe "$@" < /dev/null
