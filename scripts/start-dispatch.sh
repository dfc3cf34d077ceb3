#!/bin/bash
# Starts the dispatch program (002_Dispatch) under Mono: builds it if needed, starts the database
# (scripts/start-db.sh) when the SQL Server stand-in is not listening on 127.0.0.1:1433, then runs
# 002_Dispatch/src/bin/Debug/Dispatch.exe (under xvfb-run when no DISPLAY is set).
# Logon: the seeded dispatcher "dispatcher", password "dispatch" (db/002-dispatch.sql).
set -e
cd "$(dirname "$0")/.."
export DEBIAN_FRONTEND=noninteractive MONO_IOMAP=all
need="mono-runtime libmono-system-windows-forms4.0-cil libmono-system-data4.0-cil libmono-system-drawing4.0-cil
      libmono-system-xml4.0-cil libmono-system-xml-linq4.0-cil libmono-system-configuration4.0-cil
      libmono-system-data-datasetextensions4.0-cil libmono-system-design4.0-cil libgdiplus xvfb xauth fonts-liberation"
missing=$(for p in $need; do dpkg -s $p >/dev/null 2>&1 || echo $p; done)
[ -z "$missing" ] || { apt-get update -qq && apt-get install -y -qq $missing >/dev/null; }
EXE=002_Dispatch/src/bin/Debug/Dispatch.exe
[ -e "$EXE" ] || dotnet build 002_Dispatch/src/Dispatch.vbproj -nodeReuse:false -clp:ErrorsOnly -v:quiet
(exec 3<>/dev/tcp/127.0.0.1/1433) 2>/dev/null || scripts/start-db.sh
if [ -n "${DISPLAY:-}" ]; then
  mono "$EXE"
else
  xvfb-run -a -s "-screen 0 1280x900x24" mono "$EXE"
fi
