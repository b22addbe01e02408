#!/bin/sh
# Builds ReverseIt and starts it under Mono. As an install would, it first puts the shipped WMV 9
# profile and the profile editor stand-in into <MyDocuments>/ReverseIt/Profiles ($HOME under Mono)
# where they are missing.
set -e
cd "$(dirname "$0")"
dotnet build ReverseIt.slnx -nologo -v q
profiles="$HOME/ReverseIt/Profiles"
if [ ! -d "$profiles" ]; then
    mkdir -p "$profiles"
    cp 003_ReverseIt/src/Profiles/*.prx "$profiles"/
fi
[ -f "$profiles/WMProEdt.exe" ] || cp bin/WMProEdt/WMProEdt.exe "$profiles"/
MONO_IOMAP=all exec mono bin/ReverseIt/ReverseIt.exe "$@"
