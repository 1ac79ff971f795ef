#!/bin/bash
# Starts one program by its number, as its users start it: ./start.sh 027
# The SQL Server stand-in (stubs/SqlServer) is started first when nothing answers on 127.0.0.1,1433:
# login $SQLSERVER_LOGIN (sa) with $SQLSERVER_PASSWORD (gakusei), data in $SQLSERVER_DATA, DB1 from db/schema.sql.
set -e
cd "$(dirname "$0")"
export LANG=ja_JP.UTF-8 DISPLAY=${DISPLAY:-:99} MONO_IOMAP=all MONO_CONFIG=$PWD/stubs/gdiplus-print/bin/mono-config
./setup.sh
if ! (exec 3<>/dev/tcp/127.0.0.1/1433) 2>/dev/null; then
  data=${SQLSERVER_DATA:-$HOME/.local/share/学生管理システム}
  mkdir -p "$data"
  dotnet build -nologo -v q stubs/SqlServer >/dev/null
  setsid dotnet stubs/SqlServer/bin/Debug/net10.0/SqlServer.dll --data "$data" --port 1433 \
    --login "${SQLSERVER_LOGIN:-sa}" --password "${SQLSERVER_PASSWORD:-gakusei}" \
    --create DB1="$PWD/db/schema.sql" >> "$data/server.log" 2>&1 < /dev/null &
  for i in $(seq 50); do (exec 3<>/dev/tcp/127.0.0.1/1433) 2>/dev/null && break; sleep 0.2; done
fi
proj=$(ls "$1"_*/src/*.??proj)
dotnet build -nologo -v q "$proj" >/dev/null
name=$(sed -n 's:.*<AssemblyName>\(.*\)</AssemblyName>.*:\1:p' "$proj")
cd "$(dirname "$proj")/bin/Debug/net48"
exec mono "$name.exe"
