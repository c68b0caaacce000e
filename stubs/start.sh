#!/usr/bin/env bash
# Starts the stand-ins in the background: the SQL Server stand-in on 127.0.0.1:14330 (its SQLite files
# in $RGP_DATA/db, built from src/Database/*.sql when missing) and the reference-file server on
# 127.0.0.1:18080 (serving $RGP_DATA/files). RGP_DATA defaults to ./data beside stubs/.
set -euo pipefail
cd "$(dirname "$0")/.."
export RGP_DATA="${RGP_DATA:-$PWD/data}"
mkdir -p "$RGP_DATA/db" "$RGP_DATA/files"
dotnet build stubs/SqlServer -nologo -v q
dotnet build stubs/FileServer -nologo -v q
nohup dotnet stubs/SqlServer/bin/Debug/net10.0/SqlServer.dll --port 14330 --data "$RGP_DATA/db" --schema src/Database > "$RGP_DATA/sqlserver.log" 2>&1 &
echo $! > "$RGP_DATA/pids"
nohup dotnet stubs/FileServer/bin/Debug/net10.0/FileServer.dll --port 18080 --root "$RGP_DATA/files" > "$RGP_DATA/fileserver.log" 2>&1 &
echo $! >> "$RGP_DATA/pids"
for port in 14330 18080; do
  for i in $(seq 1 100); do (echo > /dev/tcp/127.0.0.1/$port) 2>/dev/null && break; sleep 0.2; done
done
echo "stand-ins started (data in $RGP_DATA)"
