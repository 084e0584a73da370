#!/usr/bin/env bash
# Starts the screen: builds it, readies PostgreSQL, serves src/ with fastcgi-mono-server4 behind
# nginx on 127.0.0.1:$PORT (8080 by default) until stopped. `run.sh test` runs the tests instead
# of staying up, and exits with their result.
set -euo pipefail
cd "$(dirname "$0")/.."
root=$PWD
PORT=${PORT:-8080}
FASTCGI_PORT=${FASTCGI_PORT:-9000}

dotnet build src/App.vbproj -nologo -v q

# The database of web.config's connection string: server up, role and database there, schema applied.
conn=$(sed -n 's/.*connectionString="\([^"]*\)".*/\1/p' src/web.config)
setting() { echo "$conn" | tr ';' '\n' | sed -n "s/^$1=//p"; }
db_host=$(setting Host) db_port=$(setting Port) db_name=$(setting Database) db_user=$(setting Username) db_pass=$(setting Password)
if ! pg_isready -q -h "$db_host" -p "$db_port"; then
    pg_ctlcluster $(pg_lsclusters -h | awk 'NR == 1 { print $1, $2 }') start
    for _ in $(seq 30); do pg_isready -q -h "$db_host" -p "$db_port" && break; sleep 1; done
fi
as_postgres() { runuser -u postgres -- psql -p "$db_port" -tAc "$1"; }
[ "$(as_postgres "SELECT 1 FROM pg_roles WHERE rolname = '$db_user'")" = 1 ] ||
    as_postgres "CREATE ROLE $db_user LOGIN PASSWORD '$db_pass'"
[ "$(as_postgres "SELECT 1 FROM pg_database WHERE datname = '$db_name'")" = 1 ] ||
    as_postgres "CREATE DATABASE $db_name OWNER $db_user"
PGPASSWORD=$db_pass PGOPTIONS='-c client_min_messages=warning' psql -q -v ON_ERROR_STOP=1 \
    -h "$db_host" -p "$db_port" -U "$db_user" -d "$db_name" -f src/db/schema.sql -f src/db/sample.sql

# The host: Mono's ASP.NET over FastCGI, nginx in front.
run=$root/host/run
mkdir -p "$run/tmp"
sed -e "s|@PORT@|$PORT|; s|@FASTCGI_PORT@|$FASTCGI_PORT|; s|@WEBROOT@|$root/src|" host/nginx.conf > "$run/nginx.conf"
fastcgi-mono-server4 --applications=/:"$root/src" --socket=tcp:127.0.0.1:"$FASTCGI_PORT" > "$run/fastcgi.log" 2>&1 &
fastcgi=$!
nginx -p "$run" -c "$run/nginx.conf" -e "$run/nginx-error.log" &
web=$!
trap 'kill $fastcgi $web 2> /dev/null; wait' EXIT
trap 'exit 130' INT TERM
base=http://127.0.0.1:$PORT
for _ in $(seq 60); do curl -sf -o /dev/null "$base/SignIn.aspx" && break; sleep 1; done

if [ "${1:-}" = test ]; then
    PRELIM_URL=$base dotnet test tests/Tests.vbproj -nologo
    exit
fi
echo "Screen:  $base/NS/PrelimDeathEntry.aspx?Pt_No=P0001&IpNo=IP0001&AdmitDate=01/12/2026&DoCode=D001&CallFrom=NS"
echo "Sign-in: $base/SignIn.aspx"
echo "Stop with Ctrl+C."
wait
