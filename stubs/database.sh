#!/usr/bin/env bash
# Starts the databases the program needs on this machine: PostgreSQL, the SQL Server stand-in
# (stubs/SqlServer) on 127.0.0.1:1433 with the SQL Browser on UDP 1434, and the databases PM and
# PMSecurity created afresh from db/ through it. With --sample, the sample data of stubs/SampleData
# is loaded too. Run from anywhere; builds the solution first.
set -euo pipefail
cd "$(dirname "$0")/.."
as_root() { if [ "$(id -u)" = 0 ]; then "$@"; else sudo "$@"; fi; }

as_root pg_ctlcluster 15 main start 2>/dev/null || true
as_root su postgres -c "psql -tAc \"select 1 from pg_roles where rolname = 'pm'\"" | grep -q 1 ||
  as_root su postgres -c "psql -qc \"create role pm login createdb password 'pm'\""

dotnet build PM.sln -v q -nologo
if ! (exec 3<>/dev/tcp/127.0.0.1/1433) 2>/dev/null; then
  nohup dotnet stubs/SqlServer/bin/Debug/net10.0/SqlServer.dll > "${TMPDIR:-/tmp}/sqlserver-standin.log" 2>&1 &
  for _ in $(seq 50); do (exec 3<>/dev/tcp/127.0.0.1/1433) 2>/dev/null && break; sleep 0.2; done
fi

sqlcmd() { mono stubs/SqlServer/sqlcmd/bin/Debug/net48/sqlcmd.exe -S '127.0.0.1\SQLEXPRESS' -U pm -P pm "$@"; }
for db in PM PMSecurity; do
  sqlcmd -Q "drop database if exists $db"
  sqlcmd -Q "create database $db"
  sqlcmd -d $db -i db/$db.sql
  if [ "${1:-}" = --sample ]; then sqlcmd -d $db -i stubs/SampleData/$db.sql; fi
done
