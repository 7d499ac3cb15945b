#!/usr/bin/env bash
# ./run.sh start   builds the site, starts PostgreSQL (schema and sample data), fastcgi-mono-server4
#                  and nginx on 127.0.0.1, and prints the URL to open
# ./run.sh test    builds the site and the tests, starts the same services on a database of its
#                  own without the sample data, runs the tests and prints "N passed, N failed"
# ./run.sh stop    stops the services
set -euo pipefail
cd "$(dirname "$0")"
ROOT=$PWD
STATE=$ROOT/.run
# src/web.config and tests/App.config name these ports; PORT_OFFSET moves all three (and the
# copies of those files in site/ and tests/bin/) so that two work trees can run side by side
OFFSET=${PORT_OFFSET:-0}
PGPORT=$((5433 + OFFSET))
WEBPORT=$((8080 + OFFSET))
FCGIPORT=$((9000 + OFFSET))
PGBIN=$(ls -d /usr/lib/postgresql/*/bin | tail -n 1)
PSQL="psql -q -v ON_ERROR_STOP=1 -h 127.0.0.1 -p $PGPORT -U postgres"

build() {
    [ -d node_modules/jquery-ui ] || npm install --no-audit --no-fund --silent
    dotnet build -nologo -v q src/App.vbproj
    dotnet build -nologo -v q stubs/Stubs.vbproj
}

stop() {
    [ -f "$STATE/nginx.pid" ] && kill "$(cat "$STATE/nginx.pid")" 2>/dev/null || true
    [ -f "$STATE/fcgi.pid" ] && kill "$(cat "$STATE/fcgi.pid")" 2>/dev/null || true
    [ -f "$STATE/pg/postmaster.pid" ] && runuser -u postgres -- "$PGBIN/pg_ctl" -D "$STATE/pg" -m fast -w stop >/dev/null || true
    rm -f "$STATE/nginx.pid" "$STATE/fcgi.pid"
}

# database NAME [FILE...]: a fresh database with the schema and the given data files
database() {
    mkdir -p "$STATE" && chmod 755 "$STATE"
    if [ ! -f "$STATE/pg/PG_VERSION" ]; then
        install -d -o postgres "$STATE/pg"
        runuser -u postgres -- "$PGBIN/initdb" -D "$STATE/pg" -U postgres --auth=trust >/dev/null
    fi
    runuser -u postgres -- "$PGBIN/pg_ctl" -D "$STATE/pg" -l "$STATE/pg/server.log" -w \
        -o "-p $PGPORT -c listen_addresses=127.0.0.1 -k /tmp" start >/dev/null
    $PSQL -d postgres -c "DROP DATABASE IF EXISTS $1" -c "CREATE DATABASE $1"
    for f in src/schema.sql "${@:2}"; do $PSQL -d "$1" -f "$f"; done
}

# web DATABASE: the site served by fastcgi-mono-server4 behind nginx
web() {
    sed -i "s/Port=[0-9]*;Database=[a-z_]*;/Port=$PGPORT;Database=$1;/" site/web.config
    mkdir -p "$STATE/nginx"
    nohup fastcgi-mono-server4 /applications=/:"$ROOT/site" /socket=tcp:127.0.0.1:$FCGIPORT \
        >"$STATE/fcgi.log" 2>&1 &
    echo $! >"$STATE/fcgi.pid"
    cat >"$STATE/nginx.conf" <<EOF
pid $STATE/nginx.pid;
error_log $STATE/nginx/error.log;
events {}
http {
    access_log off;
    client_body_temp_path $STATE/nginx/body;
    fastcgi_temp_path $STATE/nginx/fastcgi;
    proxy_temp_path $STATE/nginx/proxy;
    server {
        listen 127.0.0.1:$WEBPORT;
        root $ROOT/site;
        location / {
            include /etc/nginx/fastcgi_params;
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
            fastcgi_param PATH_INFO "";
            fastcgi_pass 127.0.0.1:$FCGIPORT;
        }
    }
}
EOF
    nginx -c "$STATE/nginx.conf" -p "$STATE/nginx" -e "$STATE/nginx/error.log"
    for _ in $(seq 60); do
        curl -sf -o /dev/null "http://127.0.0.1:$WEBPORT/SignIn.aspx" && return 0
        sleep 1
    done
    echo "the site did not answer; see $STATE/fcgi.log" >&2
    return 1
}

case "${1:-}" in
start)
    stop; build
    database cas stubs/sample.sql
    web cas
    echo "Open http://127.0.0.1:$WEBPORT/EMR/IPInvestigation.aspx?IpNo=IP1&Pt_no=P1&DoCode=D1&Admitdate=01/12/2026"
    echo "(sign in with user code U1 and hospital code H1)"
    ;;
test)
    stop; build
    dotnet build -nologo -v q tests/Tests.vbproj
    sed -i "s/Port=[0-9]*;/Port=$PGPORT;/; s/127.0.0.1:[0-9]*/127.0.0.1:$WEBPORT/" tests/bin/Tests.dll.config
    database cas_test
    web cas_test
    trap stop EXIT
    runner=$(ls ~/.nuget/packages/nunit.consolerunner/*/tools/nunit3-console.exe | tail -n 1)
    set +e
    mono "$runner" tests/bin/Tests.dll --inprocess --noresult --work="$STATE" | tee "$STATE/tests.log"
    code=${PIPESTATUS[0]}
    set -e
    # the runner's summary: "Test Count: N, Passed: N, Failed: N, ..."
    sed -n 's/.*Passed: \([0-9]*\), Failed: \([0-9]*\).*/\1 passed, \2 failed/p' "$STATE/tests.log" | head -n 1
    exit "$code"
    ;;
stop)
    stop
    ;;
*)
    sed -n '2,6p' "$0"
    exit 2
    ;;
esac
