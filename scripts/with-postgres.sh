#!/usr/bin/env bash
# Runs a command against a throwaway PostgreSQL 15 server of its own, listening only on a Unix socket
# in a new temporary folder, with the framework's SQL (stubs/), the product schema (src/Database/) and
# any further .sql files given loaded into a new database. The Npgsql connection string is exported
# in INMOBILIARIA_DB. The server is stopped and the folder removed on exit, failure included.
#
#   scripts/with-postgres.sh [file.sql ...] -- command [argument ...]
set -euo pipefail
root=$(cd "$(dirname "$0")/.." && pwd)

sql=("$root/stubs/Database/Framework.sql" "$root/src/Database/Inmobiliaria.sql")
while [ $# -gt 0 ] && [ "$1" != "--" ]; do sql+=("$(realpath "$1")"); shift; done
[ "${1:-}" = "--" ] && shift
[ $# -gt 0 ] || { echo "usage: $0 [file.sql ...] -- command [argument ...]" >&2; exit 2; }

pg_bin() { ls -d /usr/lib/postgresql/*/bin 2>/dev/null | sort -V | tail -n 1; }
bin=$(pg_bin)
if [ -z "$bin" ]; then
    apt-get update -qq
    DEBIAN_FRONTEND=noninteractive apt-get install -y -qq postgresql >/dev/null
    bin=$(pg_bin)
fi

dir=$(mktemp -d)
as_owner() { if [ "$(id -u)" = 0 ]; then runuser -u postgres -- "$@"; else "$@"; fi; }
stop() {
    as_owner "$bin/pg_ctl" -D "$dir/data" -m immediate stop >/dev/null 2>&1 || true
    rm -rf "$dir"
}
trap stop EXIT
[ "$(id -u)" = 0 ] && chown postgres "$dir"

as_owner "$bin/initdb" -D "$dir/data" -U postgres -A trust >/dev/null
as_owner "$bin/pg_ctl" -D "$dir/data" -l "$dir/server.log" -w \
    -o "-c listen_addresses='' -k $dir" start >/dev/null
"$bin/createdb" -h "$dir" -U postgres inmobiliaria
for file in "${sql[@]}"; do
    "$bin/psql" -q -X -v ON_ERROR_STOP=1 -h "$dir" -U postgres -d inmobiliaria -f "$file" >/dev/null
done

export INMOBILIARIA_DB="Host=$dir;Username=postgres;Database=inmobiliaria"
"$@"
