#!/usr/bin/env bash
# CalleRo's stack: ./site.sh start | stop | test
#   start  builds the site and serves it on http://127.0.0.1:8080 (nginx -> fastcgi-mono-server4)
#   stop   stops what start started
#   test   builds, starts the stack, runs the tests, stops the stack
set -euo pipefail
ROOT=$(cd "$(dirname "$0")" && pwd)
RUN=${CALLERO_RUN:-/tmp/callero-run}
export MONO_IOMAP=all

PGBIN=$(ls -d /usr/lib/postgresql/*/bin | sort -V | tail -1)
PGPORT=5433

build() {
    (cd "$ROOT/src" && npm install --no-audit --no-fund --silent)
    dotnet build "$ROOT/src/CalleRo.vbproj" -nologo -v q
    dotnet build "$ROOT/stubs/SqlServer/SqlServer.vbproj" -nologo -v q
    dotnet build "$ROOT/stubs/Smtp/Smtp.vbproj" -nologo -v q
    dotnet build "$ROOT/stubs/Tones/Tones.vbproj" -nologo -v q
}

# The contact form's mail goes to the SMTP stand-in: the code's host name resolves to this machine,
# and Mono trusts the stand-in's certificate for that name. Messages land in $RUN/mail.
start_mail() {
    local host=smtp.office365.com dir="$RUN/smtp"
    grep -q " $host\$" /etc/hosts || echo "127.0.0.1 $host" >>/etc/hosts
    if [ ! -f "$dir/cert.pem" ]; then
        mkdir -p "$dir"
        openssl req -x509 -newkey rsa:2048 -nodes -days 365 -subj "/CN=$host" -addext "subjectAltName=DNS:$host" \
            -keyout "$dir/key.pem" -out "$dir/cert.pem" 2>/dev/null
    fi
    # Only this certificate is trusted for the name: one made for another run folder would shadow it.
    for f in "$HOME"/.config/.mono/certs/Trust/* "$HOME"/.config/.mono/new-certs/Trust/*; do
        { openssl x509 -inform der -in "$f" -noout -subject || openssl x509 -in "$f" -noout -subject; } 2>/dev/null |
            grep -q "CN = $host\$" && rm -f "$f"
    done
    cert-sync --user "$dir/cert.pem" >/dev/null
    OPENSSL_CONF="$ROOT/stubs/Smtp/openssl.cnf" setsid dotnet "$ROOT/stubs/Smtp/bin/Debug/net10.0/Smtp.dll" "$RUN/mail" "$dir/cert.pem" "$dir/key.pem" >"$RUN/smtp.log" 2>&1 &
    echo $! >"$RUN/smtp.pid"
}

# PostgreSQL runs as the postgres user from a data folder of its own.
as_postgres() {
    if [ "$(id -u)" = 0 ]; then runuser -u postgres -- "$@"; else "$@"; fi
}

# Starts PostgreSQL with a fresh database loaded from db/, then the SQL Server stand-in.
start_database() {
    mkdir -p "$RUN/pg" "$RUN/pgsock"
    [ "$(id -u)" = 0 ] && chown postgres "$RUN/pg" "$RUN/pgsock"
    [ -f "$RUN/pg/PG_VERSION" ] || as_postgres "$PGBIN/initdb" -D "$RUN/pg" -A trust -U postgres >/dev/null
    as_postgres "$PGBIN/pg_ctl" -D "$RUN/pg" -l "$RUN/pg/server.log" -w \
        -o "-c listen_addresses=127.0.0.1 -c port=$PGPORT -c unix_socket_directories=$RUN/pgsock" start >/dev/null
    local psql="env PGOPTIONS=-cclient_min_messages=warning psql -h 127.0.0.1 -p $PGPORT -U postgres -v ON_ERROR_STOP=1 -q"
    $psql -d postgres -c "DROP DATABASE IF EXISTS callero" -c "CREATE DATABASE callero"
    $psql -d callero -c "ALTER DATABASE callero SET search_path = dbo, public" -c "SET search_path = dbo, public" \
        -f "$ROOT/stubs/SqlServer/bridge.sql" -f "$ROOT/db/schema.sql" -f "$ROOT/db/procedures.sql" -f "$ROOT/db/membership.sql"
    CALLERO_PG="Host=127.0.0.1;Port=$PGPORT;Username=postgres;Database=callero" \
        setsid dotnet "$ROOT/stubs/SqlServer/bin/Debug/net10.0/SqlServer.dll" >"$RUN/sqlserver.log" 2>&1 &
    echo $! >"$RUN/sqlserver.pid"
    for _ in $(seq 1 30); do
        (echo >/dev/tcp/127.0.0.1/1433) 2>/dev/null && return 0
        sleep 1
    done
    echo "the SQL Server stand-in did not start" >&2
    return 1
}

start() {
    mkdir -p "$RUN/nginx"
    start_database
    start_mail
    setsid fastcgi-mono-server4 --applications=/:"$ROOT/src",/tones:"$ROOT/stubs/Tones" --socket=tcp:127.0.0.1:9000 \
        >"$RUN/fastcgi.log" 2>&1 &
    echo $! >"$RUN/fastcgi.pid"
    cat >"$RUN/nginx.conf" <<CONF
worker_processes 1;
pid $RUN/nginx.pid;
error_log $RUN/nginx-error.log;
events {}
http {
    access_log off;
    client_body_temp_path $RUN/nginx/body;
    fastcgi_temp_path $RUN/nginx/fastcgi;
    proxy_temp_path $RUN/nginx/proxy;
    server {
        listen 127.0.0.1:8080;
        root $ROOT/src;
        location / {
            fastcgi_index default.aspx;
            fastcgi_pass 127.0.0.1:9000;
            include /etc/nginx/fastcgi_params;
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
            fastcgi_param PATH_INFO "";
        }
    }
}
CONF
    nginx -c "$RUN/nginx.conf"
    for _ in $(seq 1 120); do
        curl -fs -o /dev/null http://127.0.0.1:8080/About.aspx && return 0
        sleep 1
    done
    echo "the site did not answer" >&2
    cat "$RUN/fastcgi.log" >&2
    return 1
}

stop() {
    [ -f "$RUN/nginx.pid" ] && kill "$(cat "$RUN/nginx.pid")" 2>/dev/null || true
    [ -f "$RUN/fastcgi.pid" ] && kill -- -"$(cat "$RUN/fastcgi.pid")" 2>/dev/null || true
    [ -f "$RUN/smtp.pid" ] && kill -- -"$(cat "$RUN/smtp.pid")" 2>/dev/null || true
    [ -f "$RUN/sqlserver.pid" ] && kill -- -"$(cat "$RUN/sqlserver.pid")" 2>/dev/null || true
    [ -f "$RUN/pg/postmaster.pid" ] && as_postgres "$PGBIN/pg_ctl" -D "$RUN/pg" -m fast stop >/dev/null || true
    rm -f "$RUN"/*.pid
}

case "${1:-}" in
    start) build; stop; start; echo "CalleRo: http://127.0.0.1:8080/control/default.aspx" ;;
    stop) stop ;;
    test)
        build
        dotnet build "$ROOT/tests/CalleRo.Tests/CalleRo.Tests.vbproj" -nologo -v q
        stop
        trap stop EXIT
        start
        runner=$(ls "${NUGET_PACKAGES:-$HOME/.nuget/packages}"/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
        set +e
        mono "$runner" "$ROOT/tests/CalleRo.Tests/bin/Debug/net48/CalleRo.Tests.dll" -noappdomain -noshadow | tee "$RUN/xunit.log"
        rc=${PIPESTATUS[0]}
        set -e
        line=$(grep -o 'Total: [0-9]*, Errors: [0-9]*, Failed: [0-9]*' "$RUN/xunit.log" | tail -1)
        total=$(echo "$line" | sed 's/Total: \([0-9]*\).*/\1/')
        errors=$(echo "$line" | sed 's/.*Errors: \([0-9]*\).*/\1/')
        failed=$(echo "$line" | sed 's/.*Failed: \([0-9]*\)/\1/')
        echo "$((${total:-0} - ${failed:-0})) passed, $((${failed:-0} + ${errors:-0})) failed"
        [ -n "$line" ] && [ "$rc" -eq 0 ]
        ;;
    *) echo "usage: $0 start|stop|test" >&2; exit 2 ;;
esac
