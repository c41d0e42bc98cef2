#!/bin/bash
# Builds the site and serves it on 127.0.0.1:$PORT (default 8080): fastcgi-mono-server4 behind nginx.
set -e
cd "$(dirname "$0")"
PORT=${PORT:-8080} FCGI_PORT=${FCGI_PORT:-9000}
site=$PWD/WebApplication5 run=$PWD/.run
dotnet build -nologo -v q "$site"
[ -f "$site/App_Data/MyData.sdf" ] || sqlite3 "$site/App_Data/MyData.sdf" < "$site/App_Data/MyData.sql"
mkdir -p "$run"
sed "s|SITE|$site|; s|RUN|$run|g; s|FCGI_PORT|$FCGI_PORT|; s|PORT|$PORT|" nginx.conf > "$run/nginx.conf"
trap 'kill $(jobs -p) 2>/dev/null' EXIT
trap exit INT TERM
PATH=$PWD/stubs:$PATH fastcgi-mono-server4 /applications=/:"$site" /socket=tcp:127.0.0.1:$FCGI_PORT &
nginx -p "$run" -e "$run/error.log" -c "$run/nginx.conf" &
echo "Serving http://127.0.0.1:$PORT/WebForm1.aspx"
wait
