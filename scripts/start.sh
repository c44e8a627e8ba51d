#!/usr/bin/env bash
# Starts the laundry outlet mapping site: installs the Debian packages that are missing, builds,
# starts PostgreSQL and creates and loads the database where it is missing, then serves the site
# with fastcgi-mono-server4 behind nginx on 127.0.0.1. Prints the page's address as its last line.
set -euo pipefail
cd "$(dirname "$0")/.."
PORT=8080            # the site's address is http://127.0.0.1:$PORT/
FASTCGI_PORT=9000    # between nginx and Mono
ROOT=$PWD
RUN=$ROOT/.run

missing=()
for package in mono-devel mono-fastcgi-server4 nginx-light postgresql llvm curl; do
    dpkg -s "$package" >/dev/null 2>&1 || missing+=("$package")
done
if [ ${#missing[@]} -gt 0 ]; then
    apt-get update >&2
    DEBIAN_FRONTEND=noninteractive apt-get install -y "${missing[@]}" >&2
fi

dotnet build src/App.vbproj -nologo -v q >&2
npm ci --no-audit --no-fund >&2
mkdir -p site/jqueryui/js site/jqueryui/css/cupertino
cp node_modules/jquery/dist/jquery.min.js node_modules/jquery-ui-dist/jquery-ui.min.js site/jqueryui/js/
cp node_modules/jquery-ui-dist/jquery-ui.min.css site/jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css
cp -r node_modules/jquery-ui-dist/images site/jqueryui/css/cupertino/

service postgresql start >&2
as_postgres() { runuser -u postgres -- psql -v ON_ERROR_STOP=1 -tAc "$1"; }
[ "$(as_postgres "SELECT 1 FROM pg_roles WHERE rolname = 'laundry'")" = 1 ] || as_postgres "CREATE ROLE laundry LOGIN PASSWORD 'laundry'" >&2
if [ "$(as_postgres "SELECT 1 FROM pg_database WHERE datname = 'laundry'")" != 1 ]; then
    as_postgres "CREATE DATABASE laundry OWNER laundry" >&2
    PGPASSWORD=laundry psql -h localhost -U laundry -d laundry -v ON_ERROR_STOP=1 -q -f src/Sql/schema.sql -f src/Sql/seed.sql >&2
fi

mkdir -p "$RUN/tmp" site/App_Data
for pidfile in "$RUN"/*.pid; do
    [ -e "$pidfile" ] && kill "$(cat "$pidfile")" 2>/dev/null || true
    rm -f "$pidfile"
done
sleep 1
setsid fastcgi-mono-server4 /applications=/:"$ROOT"/site/ /socket=tcp:127.0.0.1:$FASTCGI_PORT >"$RUN/fastcgi.log" 2>&1 < /dev/null &
echo $! >"$RUN/fastcgi.pid"
cat >"$RUN/nginx.conf" <<CONF
worker_processes 1;
pid $RUN/nginx.pid;
error_log $RUN/nginx-error.log;
events { worker_connections 64; }
http {
    access_log off;
    client_body_temp_path $RUN/tmp;
    fastcgi_temp_path $RUN/tmp;
    proxy_temp_path $RUN/tmp;
    server {
        listen 127.0.0.1:$PORT;
        root $ROOT/site;
        location / {
            include /etc/nginx/fastcgi_params;
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
            fastcgi_param PATH_INFO "";
            fastcgi_pass 127.0.0.1:$FASTCGI_PORT;
        }
    }
}
CONF
nginx -c "$RUN/nginx.conf"

url=http://127.0.0.1:$PORT/Laundry/DeptOutletMapping.aspx
for _ in $(seq 60); do
    case "$(curl -s -o /dev/null -w '%{http_code}' "$url")" in 000|502) sleep 2 ;; *) break ;; esac
done
echo "$url"
