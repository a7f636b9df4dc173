#!/usr/bin/env bash
# Builds Mimeria with its tests and runs them under Mono in Xvfb. HOME is a fresh folder, so
# Mono's registry starts empty; a PID namespace of their own keeps the program's process check
# to the processes that the tests start.
set -eu
cd "$(dirname "$0")/Mimeria.Tests"
dotnet build -nologo -v q
cd bin/Debug/net48
HOME=$(mktemp -d) MONO_IOMAP=all xvfb-run -a unshare -pf --mount-proc sh -c 'mono xunit.console.exe Mimeria.Tests.dll'
