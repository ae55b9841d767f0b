#!/usr/bin/env bash
# CalleRo's stack: ./site.sh start | stop | test
#   start  builds the site and serves it on http://127.0.0.1:8080 (nginx -> fastcgi-mono-server4)
#   stop   stops what start started
#   test   builds, starts the stack, runs the tests, stops the stack
set -euo pipefail
ROOT=$(cd "$(dirname "$0")" && pwd)
RUN=${CALLERO_RUN:-/tmp/callero-run}
export MONO_IOMAP=all

build() {
    dotnet build "$ROOT/src/CalleRo.vbproj" -nologo -v q
}

start() {
    mkdir -p "$RUN/nginx"
    setsid fastcgi-mono-server4 --applications=/:"$ROOT/src" --socket=tcp:127.0.0.1:9000 \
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
    rm -f "$RUN"/*.pid
}

case "${1:-}" in
    start) build; start; echo "CalleRo: http://127.0.0.1:8080/control/default.aspx" ;;
    stop) stop ;;
    test)
        build
        dotnet build "$ROOT/tests/CalleRo.Tests/CalleRo.Tests.vbproj" -nologo -v q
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
