#!/usr/bin/env bash
# Builds everything and runs the tests: installs what is missing (mono-complete, xvfb, postgresql),
# starts a throwaway PostgreSQL cluster on 127.0.0.1 with the schema, and runs the xunit console
# runner under mono inside xvfb-run. Run as root on Debian.
set -euo pipefail
cd "$(dirname "$0")"
bash install.sh
dotnet build tests/MT0810A.Tests.vbproj -nologo -v q
pgbin=$(ls -d /usr/lib/postgresql/*/bin | sort -V | tail -1)
export PGPORT=${PGPORT:-54329}
data=$(mktemp -d)
chown postgres "$data"
su postgres -c "$pgbin/initdb -D $data/db -U postgres -A trust" >/dev/null
su postgres -c "$pgbin/pg_ctl -D $data/db -o '-p $PGPORT -k $data -c listen_addresses=127.0.0.1' -l $data/log -w start" >/dev/null
trap 'su postgres -c "$pgbin/pg_ctl -D $data/db -m immediate stop" >/dev/null; rm -rf "$data"' EXIT
psql -h 127.0.0.1 -U postgres -q -c "CREATE DATABASE mt0810a"
psql -h 127.0.0.1 -U postgres -d mt0810a -q -v ON_ERROR_STOP=1 -f src/MT0810A.sql
cd tests/bin/Debug/net48
rc=0
rm -f results.xml
MONO_IOMAP=all xvfb-run -a -s "-screen 0 1280x1024x24 -noreset" mono xunit.console.exe MT0810A.Tests.exe \
  -noappdomain -parallel none -xml results.xml || rc=$?
[ -f results.xml ] || exit $rc
total=$(grep -o 'total="[0-9]*"' results.xml | head -1 | tr -dc 0-9)
failed=$(grep -o 'failed="[0-9]*"' results.xml | head -1 | tr -dc 0-9)
echo "$((total - failed)) passed, $failed failed"
exit $rc
