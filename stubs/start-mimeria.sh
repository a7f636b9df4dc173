#!/usr/bin/env bash
# Start script: a stand-in for starting Mimeria on Windows. It builds the program if needed and
# runs it under Mono from its output folder, where the program keeps its files. There, a folder
# C: stands for drive C: (c: links to it, as the code writes both), and C:/Windows is a writable
# copy of the stand-in Windows folder stubs/windows, named by windir. xvfb-run gives a display
# when there is none.
set -eu
stubs=$(cd "$(dirname "$0")" && pwd)
out="$stubs/../src/Mimeria/bin/Debug/net48"
[ -f "$out/Mimeria.exe" ] || dotnet build "$stubs/../src/Mimeria/Mimeria.vbproj" -nologo -v q
cd "$out"
mkdir -p C:
[ -e c: ] || ln -s C: c:
[ -d C:/Windows ] || cp -r "$stubs/windows" C:/Windows
export windir="$PWD/C:/Windows" USERPROFILE="$PWD/C:/Users/${USER:-user}" USERNAME="${USER:-user}"
export MONO_IOMAP=all
if [ -n "${DISPLAY:-}" ]; then exec mono Mimeria.exe "$@"; fi
exec xvfb-run -a mono Mimeria.exe "$@"
