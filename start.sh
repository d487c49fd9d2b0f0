#!/bin/bash
# Builds the site and starts PostgreSQL, fastcgi-mono-server4 and nginx on 127.0.0.1; "./start.sh stop" stops them.
set -e
cd "$(dirname "$0")"
PORT=${PORT:-8080}
FCGI_PORT=${FCGI_PORT:-9000}
PGPORT=5433 # as in the connection string of src/web.config
RUN=$PWD/.run
as_postgres() { if [ "$(id -u)" = 0 ]; then su postgres -c "$1"; else sh -c "$1"; fi; }

if [ "$1" = stop ]; then
    for f in $RUN/nginx.pid $RUN/mono.pid $RUN/pg/postmaster.pid; do
        [ -f $f ] && kill "$(head -1 $f)" 2>/dev/null || true
    done
    exit 0
fi

dotnet build src/App.vbproj
npm ci --prefix src
mkdir -p $RUN/tmp
ln -sf ../stubs/SignIn.aspx src/SignIn.aspx
[ "$(id -u)" = 0 ] && chown postgres $RUN
[ -d $RUN/pg ] || as_postgres "/usr/lib/postgresql/15/bin/initdb -A trust -U postgres -D $RUN/pg"
as_postgres "/usr/lib/postgresql/15/bin/pg_ctl -D $RUN/pg -l $RUN/pg.log -o '-h 127.0.0.1 -p $PGPORT -k $RUN' -w start"
psql -h 127.0.0.1 -p $PGPORT -U postgres -q -f src/App_Data/schema.sql

PATH=$PWD/stubs:$PATH nohup fastcgi-mono-server4 /applications=/:$PWD/src \
    /socket=tcp:127.0.0.1:$FCGI_PORT > $RUN/mono.log 2>&1 &
echo $! > $RUN/mono.pid
cat > $RUN/nginx.conf <<CONF
daemon off;
pid $RUN/nginx.pid;
error_log $RUN/nginx.log;
events {}
http {
    access_log off;
    client_body_temp_path $RUN/tmp; fastcgi_temp_path $RUN/tmp; proxy_temp_path $RUN/tmp;
    uwsgi_temp_path $RUN/tmp; scgi_temp_path $RUN/tmp;
    server {
        listen 127.0.0.1:$PORT;
        root $PWD/src;
        location / {
            include /etc/nginx/fastcgi_params;
            fastcgi_param PATH_INFO "";
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
            fastcgi_pass 127.0.0.1:$FCGI_PORT;
        }
    }
}
CONF
nohup nginx -c $RUN/nginx.conf > /dev/null 2>&1 &
for i in $(seq 120); do curl -sf -o /dev/null http://127.0.0.1:$PORT/SignIn.aspx && break; sleep 1; done
echo "Sign in: http://127.0.0.1:$PORT/SignIn.aspx?HoCode=H1&OutletCode=O1"
