#!/bin/bash
# Stand-in for the company's SQL Server: starts a throwaway PostgreSQL cluster on 127.0.0.1 (port
# PGPORT, default 55432) as the user postgres, and loads db/schema.sql, stubs/isnull.sql and any
# further SQL files named as arguments. A cluster left on that port by an earlier run is replaced.
# "pgstart.sh stop" only stops it.
set -e
here=$(cd "$(dirname "$0")/.." && pwd)
port=${PGPORT:-55432}
bin=$(ls -d /usr/lib/postgresql/*/bin | sort -V | tail -1)
dir=/tmp/hmpg-$port
if [ -d "$dir/data" ]; then
    su postgres -c "$bin/pg_ctl -D $dir/data -m fast stop" >/dev/null 2>&1 || true
    rm -rf "$dir"
fi
[ "$1" = stop ] && exit 0
mkdir -p "$dir" && chown postgres "$dir"
su postgres -c "$bin/initdb -D $dir/data -A trust -U postgres" >/dev/null
su postgres -c "$bin/pg_ctl -D $dir/data -o '-h 127.0.0.1 -p $port -k $dir' -l $dir/log -w start" >/dev/null
for f in "$here/db/schema.sql" "$here/stubs/isnull.sql" "$@"; do
    psql -q -v ON_ERROR_STOP=1 -h 127.0.0.1 -p "$port" -U postgres -f "$f" postgres
done
