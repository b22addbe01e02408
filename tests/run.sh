#!/bin/sh
# Builds the program and its tests, then runs the tests under Mono, as the program runs
# (MONO_IOMAP=all), with a new empty home for <MyDocuments>, for 15 minutes at most (a dialog
# left open would wait for ever). Windows Forms needs DISPLAY set.
set -e
cd "$(dirname "$0")/.."
dotnet build ReverseIt.slnx -nologo -v q
packages=$(dotnet nuget locals global-packages --list | sed 's/^global-packages: *//')
home=$(mktemp -d)
trap 'rm -rf "$home"' EXIT
HOME="$home" MONO_IOMAP=all timeout 900 mono "$packages/nunit.consolerunner/3.16.3/tools/nunit3-console.exe" \
    bin/ReverseIt.Tests/ReverseIt.Tests.dll --noresult --workers=0 --inprocess --work="$home" "$@"
