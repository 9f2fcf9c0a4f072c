#!/usr/bin/env bash
# ./run.sh start: serves the page on http://127.0.0.1:8080/PharmacyStore/GRNPaymentMarking.aspx until stopped.
# ./run.sh test: starts the site in the background, runs the tests, stops what it started and exits with the tests' status.
# Both install the missing Debian packages, start PostgreSQL, create its role and database, load the schema and build.
set -euo pipefail
cd "$(dirname "$0")"
case "${1:-}" in
    start|test) ;;
    *) echo "usage: $0 start|test" >&2; exit 2 ;;
esac
missing=()
for package in mono-devel mono-fastcgi-server4 nginx postgresql; do
    dpkg -s "$package" >/dev/null 2>&1 || missing+=("$package")
done
if [ ${#missing[@]} -gt 0 ]; then
    apt-get update
    DEBIAN_FRONTEND=noninteractive apt-get install -y "${missing[@]}"
fi

read -r version cluster port status _ < <(pg_lsclusters -h | head -n 1)
if [ "$status" = down ]; then
    # A machine copied while its server ran keeps the socket's lock, whose PID may now be another
    # process's; the server would then refuse to start.
    rm -f /var/run/postgresql/.s.PGSQL."$port".lock
    pg_ctlcluster "$version" "$cluster" start
fi
timeout 60 bash -c 'until runuser -u postgres -- pg_isready -q; do sleep 1; done'
sql() { runuser -u postgres -- psql -tAc "$1"; }
[ "$(sql "SELECT 1 FROM pg_roles WHERE rolname = 'grnpayment'")" = 1 ] || sql "CREATE ROLE grnpayment LOGIN PASSWORD 'grnpayment'"
[ "$(sql "SELECT 1 FROM pg_database WHERE datname = 'grnpayment'")" = 1 ] || sql "CREATE DATABASE grnpayment OWNER grnpayment"
PGPASSWORD=grnpayment psql -q -h 127.0.0.1 -U grnpayment -d grnpayment -f src/App_Data/Schema.sql

dotnet build src/App.vbproj

mkdir -p tmp
fastcgi-mono-server4 /applications=/:"$PWD/src" /socket=tcp:127.0.0.1:9000 &
pids=($!)
nginx -p "$PWD" -c nginx.conf &
pids+=($!)
trap 'kill "${pids[@]}" 2>/dev/null || true' EXIT

if [ "$1" = start ]; then
    wait
else
    timeout 120 bash -c 'until curl -s -o /dev/null http://127.0.0.1:8080/Login.aspx; do sleep 1; done'
    dotnet test tests/Tests.vbproj
fi
