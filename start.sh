#!/bin/bash
# Starts one program by its number, as its users start it: ./start.sh 027
set -e
cd "$(dirname "$0")"
export LANG=ja_JP.UTF-8 DISPLAY=${DISPLAY:-:99} MONO_IOMAP=all
./setup.sh
proj=$(ls "$1"_*/src/*.??proj)
dotnet build -nologo -v q "$proj" >/dev/null
name=$(sed -n 's:.*<AssemblyName>\(.*\)</AssemblyName>.*:\1:p' "$proj")
cd "$(dirname "$proj")/bin/Debug/net48"
exec mono "$name.exe"
