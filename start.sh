#!/usr/bin/env bash
# Builds src and serves it at http://127.0.0.1:$PORT/DateEntry.aspx until stopped.
set -e
cd "$(dirname "$0")"
PORT=${PORT:-8080}
FASTCGI_PORT=${FASTCGI_PORT:-9000}
dotnet build src
run=$(mktemp -d)
sed -e "s/@PORT@/$PORT/; s/@FASTCGI_PORT@/$FASTCGI_PORT/" nginx.conf > "$run/nginx.conf"
trap 'kill $(jobs -p) 2>/dev/null; wait; rm -rf "$run"' EXIT
trap exit INT TERM
fastcgi-mono-server4 /applications=/:"$PWD/src" /socket=tcp:127.0.0.1:$FASTCGI_PORT &
nginx -p "$run" -c "$run/nginx.conf" -e stderr -g 'daemon off;' &
wait -n
