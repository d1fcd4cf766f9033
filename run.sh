#!/usr/bin/env bash
# ./run.sh start: builds and starts the site for use at http://127.0.0.1:8080/ (Ctrl-C stops it).
# ./run.sh test: builds, starts the site on a new database, runs the tests and stops the site.
set -euo pipefail
cd "$(dirname "$0")"
mode=${1:-start}
export PATH="$PATH:/usr/sbin"
if ! (command -v mono && command -v fastcgi-mono-server4 && command -v nginx && command -v curl) >/dev/null; then
    apt-get update -q
    DEBIAN_FRONTEND=noninteractive apt-get install -y -q mono-devel mono-fastcgi-server4 nginx-light curl
fi
dotnet build src/App.vbproj
dotnet build stubs/SqlServer
mkdir -p run
db=run/ExportDb.db
if [ "$mode" = test ]; then db=run/test.db; rm -f "$db"; fi
pids=()
trap 'kill "${pids[@]}" 2>/dev/null || true' EXIT
dotnet stubs/SqlServer/bin/Debug/net10.0/SqlServer.dll 14330 "$db" src/App_Data/ExportDb.sql & pids+=($!)
fastcgi-mono-server4 /applications=/:"$PWD/src" /socket=tcp:127.0.0.1:9000 > run/fastcgi.log 2>&1 & pids+=($!)
nginx -p "$PWD/" -c nginx.conf & pids+=($!)
for i in $(seq 60); do
    curl -sf -o /dev/null http://127.0.0.1:8080/Default.aspx && break
    sleep 2
done
if [ "$mode" = test ]; then
    dotnet test tests
else
    echo "The site is at http://127.0.0.1:8080/"
    wait
fi
