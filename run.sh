#!/bin/bash
# Run as root on Debian. Installs what the program needs, starts a local PostgreSQL holding the
# ORCA schema stand-in (database orca, user orca, password orca), builds, then
#   bash run.sh test    runs all tests
#   bash run.sh start   starts the program
set -e
cd "$(dirname "$0")"
need=""
for p in mono-complete xvfb xauth postgresql fonts-ipafont-gothic; do
    dpkg -s $p >/dev/null 2>&1 || need="$need $p"
done
if [ -n "$need" ]; then
    apt-get update -q && DEBIAN_FRONTEND=noninteractive apt-get install -y -q $need
fi
pg_ctlcluster "$(ls /etc/postgresql | sort -n | tail -1)" main start 2>/dev/null || true
for i in $(seq 30); do pg_isready -q -h 127.0.0.1 && break; sleep 1; done
if ! su postgres -c "psql -tAc \"SELECT 1 FROM pg_database WHERE datname='orca'\"" | grep -q 1; then
    su postgres -c "psql -qc \"CREATE ROLE orca LOGIN PASSWORD 'orca'\"; createdb -O orca orca"
    PGPASSWORD=orca psql -q -h 127.0.0.1 -U orca -d orca -f stubs/orca_schema.sql
fi
export LANG=ja_JP.UTF-8 MONO_IOMAP=all DOTNET_CLI_UI_LANGUAGE=en DOTNET_NOLOGO=1 DOTNET_CLI_TELEMETRY_OPTOUT=1
if [ "$1" = start ]; then
    dotnet build src -v q -nologo
    if [ -n "$DISPLAY" ]; then mono src/bin/Debug/net48/ORCA_NyuinSeikyu.exe
    else xvfb-run -a mono src/bin/Debug/net48/ORCA_NyuinSeikyu.exe; fi
else
    xvfb-run -a dotnet test tests
fi
