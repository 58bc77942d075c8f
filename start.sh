#!/usr/bin/env bash
# Builds the site, starts its private PostgreSQL cluster (in .data/, as user postgres) and serves
# the page with fastcgi-mono-server4 behind nginx on 127.0.0.1. Ctrl+C (or SIGTERM) stops it all.
set -euo pipefail
cd "$(dirname "$0")"
ROOT=$PWD
DATA=$ROOT/.data
SITE_PORT=${SITE_PORT:-8080}
FCGI_PORT=${FCGI_PORT:-9000}
PG_PORT=5433 # as in web.config's connection string
PGBIN=/usr/lib/postgresql/15/bin
PSQL="psql -q -v ON_ERROR_STOP=1 -h 127.0.0.1 -p $PG_PORT -U postgres"

dotnet build src/App.vbproj -nologo -v q
[ -f stubs/SignIn/SignIn.vbproj ] && dotnet build stubs/SignIn/SignIn.vbproj -nologo -v q

# Front-end packages from npm, copied where the page links them.
if [ ! -f js/jquery-ui.js ]; then
    mkdir -p "$DATA/npm" js jqueryui/css/cupertino
    (cd "$DATA/npm" && npm install --no-save --no-audit --no-fund --loglevel=error jquery@1.9.1 jquery-ui@1.10.4 >/dev/null)
    cp "$DATA/npm/node_modules/jquery/jquery.min.js" js/
    # The package's build starts with a CommonJS require of jquery; the page loads jquery itself.
    sed "/^var jQuery = require('jquery');$/d" "$DATA/npm/node_modules/jquery-ui/jquery-ui.js" > js/jquery-ui.js
    cp "$DATA/npm/node_modules/jquery-ui/themes/cupertino/jquery-ui.css" jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css
    cp -r "$DATA/npm/node_modules/jquery-ui/themes/cupertino/images" jqueryui/css/cupertino/
fi

stop() {
    trap - EXIT INT TERM
    [ -n "${MONO_PID:-}" ] && kill "$MONO_PID" 2>/dev/null || true
    [ -f "$DATA/nginx.pid" ] && kill "$(cat "$DATA/nginx.pid")" 2>/dev/null || true
    su postgres -c "$PGBIN/pg_ctl -D '$DATA/pg' -m fast -w stop" >/dev/null 2>&1 || true
    wait 2>/dev/null || true
}
trap stop EXIT INT TERM

mkdir -p "$DATA"
chown postgres "$DATA"
[ -f "$DATA/pg/PG_VERSION" ] || su postgres -c "$PGBIN/initdb -D '$DATA/pg' -A trust -U postgres" >/dev/null
su postgres -c "$PGBIN/pg_ctl -D '$DATA/pg' -l '$DATA/pg.log' -o '-p $PG_PORT -k /tmp -c listen_addresses=127.0.0.1' -w start" >/dev/null
$PSQL -tAc "SELECT 1 FROM pg_database WHERE datname = 'laundry'" | grep -q 1 || $PSQL -c "CREATE DATABASE laundry"
$PSQL -d laundry -f src/Schema.sql
[ -f stubs/SampleData.sql ] && $PSQL -d laundry -f stubs/SampleData.sql

mkdir -p "$DATA/nginx"
cat > "$DATA/nginx.conf" <<CONF
daemon off;
worker_processes 1;
pid $DATA/nginx.pid;
error_log $DATA/nginx/error.log;
events { worker_connections 64; }
http {
    include /etc/nginx/mime.types;
    access_log off;
    client_body_temp_path $DATA/nginx/body;
    fastcgi_temp_path $DATA/nginx/fastcgi;
    proxy_temp_path $DATA/nginx/proxy;
    uwsgi_temp_path $DATA/nginx/uwsgi;
    scgi_temp_path $DATA/nginx/scgi;
    server {
        listen 127.0.0.1:$SITE_PORT;
        root $ROOT;
        location ~ /\. { deny all; }
        location / {
            include /etc/nginx/fastcgi_params;
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
            fastcgi_param PATH_INFO "";
            fastcgi_pass 127.0.0.1:$FCGI_PORT;
        }
    }
}
CONF
fastcgi-mono-server4 /applications=/:"$ROOT" /socket=tcp:127.0.0.1:$FCGI_PORT >"$DATA/mono.log" 2>&1 &
MONO_PID=$!
nginx -c "$DATA/nginx.conf" -p "$DATA/nginx" &

URL=http://127.0.0.1:$SITE_PORT/Laundry/UniformIssueReceiptVendor.aspx
for _ in $(seq 60); do
    curl -s -o /dev/null "$URL" && break
    sleep 1
done
echo "The page: $URL"
wait
