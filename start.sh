#!/bin/bash
# Starts the program: builds it if needed, starts the SQL Server stand-in (stubs/SqlServer) on
# 127.0.0.1:1433 with its data in ./data unless something already listens there, then runs the
# main program (001_part, form START) under Mono; without a display, inside xvfb-run.
cd "$(dirname "$0")" || exit 1
[ -f bin/part.exe ] || dotnet build JiTuanGuanKong.slnx -nologo -v q || exit 1
if ! (exec 3<>/dev/tcp/127.0.0.1/1433) 2>/dev/null; then
  mkdir -p data
  nohup dotnet bin/SqlServer/SqlServer.dll --port 1433 --data "$PWD/data" > data/sqlserver.log 2>&1 &
  for i in $(seq 1 50); do (exec 3<>/dev/tcp/127.0.0.1/1433) 2>/dev/null && break; sleep 0.2; done
fi
export MONO_IOMAP=all
cd bin || exit 1
if [ -n "$DISPLAY" ]; then exec mono part.exe; else exec xvfb-run -a -s "-screen 0 1280x1024x24" mono part.exe; fi
