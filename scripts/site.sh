#!/usr/bin/env bash
# The billing site on 127.0.0.1, run as root without systemd:
#   scripts/site.sh start  builds bin/, starts PostgreSQL (a cluster of its own under .run/site,
#                          db/schema.sql loaded at its creation), fastcgi-mono-server4 and nginx
#   scripts/site.sh stop   stops what start started, by process id
#   scripts/site.sh test   builds, starts a copy of the site under .run/test on ports of its own,
#                          runs the tests, stops it again; non-zero when a test fails
set -eu
root=$(cd "$(dirname "$0")/.." && pwd)
pgbin=/usr/lib/postgresql/15/bin

build() {
    dotnet build "$root/src/App.vbproj" -nologo -v:q
    dotnet build "$root/stubs/Stubs.vbproj" -nologo -v:q
}

# start RUN SITE WEB_PORT FASTCGI_PORT PG_PORT
start() {
    local run=$1 site=$2 web=$3 fcgi=$4 pg=$5
    mkdir -p "$run/nginx"
    if [ ! -d "$run/db/data" ]; then
        install -d -o postgres -g postgres "$run/db"
        runuser -u postgres -- $pgbin/initdb -D "$run/db/data" -U postgres --auth-local=trust --auth-host=scram-sha-256 -E UTF8 --locale=C.UTF-8 >/dev/null
        local fresh=1
    fi
    runuser -u postgres -- $pgbin/pg_ctl -D "$run/db/data" -l "$run/db/log" -w -o "-c listen_addresses=127.0.0.1 -p $pg -k $run/db" start >/dev/null
    if [ -n "${fresh:-}" ]; then
        psql -h "$run/db" -p "$pg" -U postgres -q -v ON_ERROR_STOP=1 -c "CREATE ROLE billing LOGIN PASSWORD 'billing'" -c "CREATE DATABASE billing OWNER billing"
        psql -h "$run/db" -p "$pg" -U billing -d billing -q -v ON_ERROR_STOP=1 -f "$root/db/schema.sql"
    fi

    MONO_IOMAP=all setsid fastcgi-mono-server4 --applications=/:"$site" --socket=tcp:127.0.0.1:"$fcgi" >"$run/mono.log" 2>&1 &
    echo $! >"$run/mono.pid"

    cat >"$run/nginx.conf" <<EOF
user root;
worker_processes 1;
pid $run/nginx.pid;
error_log $run/nginx-error.log;
events {}
http {
    include /etc/nginx/mime.types;
    access_log off;
    client_body_temp_path $run/nginx/body;
    fastcgi_temp_path $run/nginx/fastcgi;
    proxy_temp_path $run/nginx/proxy;
    scgi_temp_path $run/nginx/scgi;
    uwsgi_temp_path $run/nginx/uwsgi;
    server {
        listen 127.0.0.1:$web;
        root $site;
        # jQuery, from Debian's libjs-jquery
        location /javascript/ { alias /usr/share/javascript/; }
        location / {
            include /etc/nginx/fastcgi_params;
            fastcgi_param PATH_INFO "";
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
            fastcgi_pass 127.0.0.1:$fcgi;
        }
    }
}
EOF
    nginx -c "$run/nginx.conf"

    # nginx answers 502 until Mono has started.
    for _ in $(seq 120); do
        [ "$(curl -s -o /dev/null -w '%{http_code}' "http://127.0.0.1:$web/stubs/SignIn.aspx")" = 200 ] && return 0
        sleep 1
    done
    echo "the site did not start; see $run/mono.log" >&2
    return 1
}

# stop RUN
stop() {
    local run=$1
    for pid in "$run/nginx.pid" "$run/mono.pid"; do
        [ -f "$pid" ] && { kill "$(cat "$pid")" 2>/dev/null || true; rm -f "$pid"; }
    done
    if [ -f "$run/db/data/postmaster.pid" ]; then
        runuser -u postgres -- $pgbin/pg_ctl -D "$run/db/data" -m fast -w stop >/dev/null
    fi
}

case "${1:-}" in
start)
    build
    start "$root/.run/site" "$root" 8080 9000 55432
    echo "Billing home: http://127.0.0.1:8080/Billing/BillingHome.aspx"
    echo "Sign in (stand-in): http://127.0.0.1:8080/stubs/SignIn.aspx"
    ;;
stop)
    stop "$root/.run/site"
    ;;
test)
    build
    dotnet build "$root/tests/Tests.vbproj" -nologo -v:q
    run=$root/.run/test
    stop "$run"
    rm -rf "$run"
    mkdir -p "$run/site/stubs"
    cp -r "$root/Billing" "$root/Img" "$root/bin" "$root/PrecompiledApp.config" "$run/site/"
    ln -s Img "$run/site/img"
    cp "$root/stubs/SignIn.aspx" "$run/site/stubs/"
    sed 's/Port=55432/Port=55491/' "$root/Web.config" >"$run/site/Web.config"
    trap 'stop "$run"' EXIT
    start "$run" "$run/site" 8091 9091 55491
    dotnet test "$root/tests/Tests.vbproj" --no-build
    ;;
*)
    echo "usage: $0 start|stop|test" >&2
    exit 2
    ;;
esac
