#!/usr/bin/env bash
# Builds the site and serves src/ on 127.0.0.1:${PORT:-8080} (Mono's ASP.NET behind nginx) until stopped.
set -e
cd "$(dirname "$0")"
dotnet build src/AssignBeta.vbproj -nologo -v q
run=$(mktemp -d)
chmod 755 "$run"
sed -e "s|@PORT@|${PORT:-8080}|; s|@RUN@|$run|g" nginx.conf > "$run/nginx.conf"
trap 'kill $(jobs -p) 2>/dev/null; rm -rf "$run"' EXIT
fastcgi-mono-server4 --applications=/:"$PWD/src" --socket=unix:"$run/fastcgi.sock" &
while [ ! -S "$run/fastcgi.sock" ]; do kill -0 $! && sleep 0.2; done
chmod 777 "$run/fastcgi.sock"
nginx -c "$run/nginx.conf" -p "$run" &
wait -n
