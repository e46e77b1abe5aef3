#!/bin/bash
# ./run.sh start: installs what is missing, builds, loads the database with the sample data and
# serves the page. ./run.sh test: the same without the sample data, then the tests, then stop.
# ./run.sh stop: stops the site and nginx.
set -e
cd "$(dirname "$0")"
ROOT=$(pwd)
URL=http://127.0.0.1:8080/IP/IPDischargeList.aspx?Module=IP

stop() {
    [ -f run/nginx.pid ] && nginx -p "$ROOT/" -c stubs/nginx.conf -s stop || true
    [ -f run/fastcgi.pid ] && kill "$(cat run/fastcgi.pid)" 2>/dev/null || true
    rm -f run/fastcgi.pid
}

setup() {
    PACKAGES="mono-complete mono-fastcgi-server4 nginx-light llvm postgresql"
    if [ -n "$CI" ] || ! dpkg -s $PACKAGES >/dev/null 2>&1; then
        apt-get update
        DEBIAN_FRONTEND=noninteractive apt-get install -y --no-upgrade $PACKAGES
    fi
    (cd src && npm ci --no-audit --no-fund)
    dotnet build src/App.vbproj
    service postgresql start
    su postgres -c "psql -tAc \"SELECT 1 FROM pg_roles WHERE rolname = 'hospital'\"" | grep -q 1 ||
        su postgres -c "psql -c \"CREATE ROLE hospital LOGIN PASSWORD 'hospital'\""
    su postgres -c "psql -tAc \"SELECT 1 FROM pg_database WHERE datname = 'hospital'\"" | grep -q 1 ||
        su postgres -c "createdb -O hospital hospital"
    export PGPASSWORD=hospital
    psql -h 127.0.0.1 -U hospital -d hospital -q -v ON_ERROR_STOP=1 -f src/App_Data/Schema.sql
    [ "$1" = sample ] && psql -h 127.0.0.1 -U hospital -d hospital -q -v ON_ERROR_STOP=1 -f stubs/SampleData.sql
    stop
    mkdir -p run
    nohup fastcgi-mono-server4 /applications=/:"$ROOT/src" /socket=tcp:127.0.0.1:9000 > run/fastcgi.log 2>&1 &
    echo $! > run/fastcgi.pid
    nginx -p "$ROOT/" -c stubs/nginx.conf
    for i in $(seq 60); do
        curl -sf -o /dev/null "$URL" && return 0
        sleep 2
    done
    echo "the site did not answer at $URL; see run/fastcgi.log" >&2
    return 1
}

case "$1" in
    start) setup sample; echo "The page: $URL" ;;
    test) setup; trap stop EXIT; dotnet test tests/Tests.vbproj ;;
    stop) stop ;;
    *) echo "usage: $0 start|test|stop" >&2; exit 2 ;;
esac
