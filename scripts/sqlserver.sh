#!/usr/bin/env bash
# Starts the SQL Server stand-in (stubs/SqlServer) on 127.0.0.1:1433 with the schema of database/,
# unless something listens there already. Its data folder is $SQL_DATA, else data/.
set -e
cd "$(dirname "$0")/.."
if (exec 3<>/dev/tcp/127.0.0.1/1433) 2>/dev/null; then exit 0; fi
dll=stubs/SqlServer/bin/Release/net10.0/SqlServer.dll
[ -f "$dll" ] || dotnet build stubs/SqlServer -c Release -v q -nologo
data=${SQL_DATA:-data}
mkdir -p "$data"
nohup dotnet "$dll" --data "$data" --port 1433 --sa-password Sec_Pass2026 --script database/schema.sql > "$data/sqlserver.log" 2>&1 &
for i in $(seq 1 150); do
  grep -q ready "$data/sqlserver.log" && exit 0
  sleep 0.2
done
echo "The SQL Server stand-in did not start:"; cat "$data/sqlserver.log"; exit 1
