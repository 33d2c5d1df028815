#!/usr/bin/env bash
# Starts the program: installs what is missing, starts Debian's PostgreSQL cluster, creates the
# database mt0810a with the schema once (the settings in src/INI point at it), and runs the program
# under mono (inside xvfb-run where there is no DISPLAY). Run as root on Debian.
set -euo pipefail
cd "$(dirname "$0")"
bash install.sh
dotnet build src/MT0810A.vbproj -nologo -v q
pg_ctlcluster "$(ls /etc/postgresql | sort -V | tail -1)" main start 2>/dev/null || true
if ! su postgres -c "psql -tAc \"SELECT 1 FROM pg_database WHERE datname = 'mt0810a'\"" | grep -q 1; then
  su postgres -c "psql -q -c \"CREATE ROLE mt0810a LOGIN PASSWORD 'mt0810a'\" -c 'CREATE DATABASE mt0810a OWNER mt0810a'"
  PGPASSWORD=mt0810a psql -h localhost -U mt0810a -d mt0810a -q -v ON_ERROR_STOP=1 -f src/MT0810A.sql
fi
cd src/bin/Debug/net48
if [ -n "${DISPLAY:-}" ]; then
  MONO_IOMAP=all mono MT0810A.exe
else
  MONO_IOMAP=all xvfb-run -a -s "-screen 0 1280x1024x24" mono MT0810A.exe
fi
