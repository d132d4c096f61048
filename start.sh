#!/usr/bin/env bash
# Starts IXRERA: first the SQL Server stand-in (stubs/SqlServer) on 127.0.0.1, which creates a firm's
# database from 003_IXRERA/Datenbank when it is missing, then the program under Mono (on $DISPLAY, else
# under Xvfb). Settings: IXRERA_SQL_PORT (default 1433), IXRERA_SQL_DATA (default ~/IXRERA-Daten).
set -euo pipefail
cd "$(dirname "$0")"
[ -f 003_IXRERA/src/bin/IXRERA.exe ] || dotnet build IXRERA.slnx -v q -nologo
export MONO_IOMAP=all LANG=de_CH.UTF-8
# Without a printer system (no lp), printing goes to the printer stand-in (stubs/Printer).
command -v lp >/dev/null || export PATH="$PWD/stubs/Printer:$PATH"
port=${IXRERA_SQL_PORT:-1433}
IXRERA_SQL_SCHEMA=$PWD/003_IXRERA/Datenbank mono stubs/SqlServer/bin/Debug/SqlServer.exe "$port" &
server=$!
trap 'kill $server 2>/dev/null' EXIT
for _ in $(seq 100); do (exec 3<>/dev/tcp/127.0.0.1/"$port") 2>/dev/null && break; sleep 0.1; done
# The program finds its folders (CrystalReportsSQL, CrystalReportET) beside its bin folder.
cd 003_IXRERA/src/bin
if [ -n "${DISPLAY:-}" ]; then mono IXRERA.exe; else xvfb-run -a -s "-screen 0 1600x1200x24" mono IXRERA.exe; fi
