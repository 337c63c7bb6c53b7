#!/usr/bin/env bash
# Starts the site with start.sh, waits until it answers, runs the tests against it, then stops it.
cd "$(dirname "$0")"
export LANG=C PORT=${PORT:-8080}
./start.sh &
site=$!
trap 'kill $site; wait $site' EXIT
for i in $(seq 120); do
  curl -sf -o /dev/null "http://127.0.0.1:$PORT/DateEntry.aspx" && break
  sleep 1
done
dotnet test tests
