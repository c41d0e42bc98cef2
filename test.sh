#!/bin/bash
# Starts the site, runs the tests against it, then stops the site.
cd "$(dirname "$0")"
export PORT=${PORT:-8080}
./start.sh & site=$!
until curl -sf -o /dev/null "http://127.0.0.1:$PORT/WebForm1.aspx"; do
    kill -0 $site 2>/dev/null || exit 1
    sleep 1
done
dotnet test tests; rc=$?
kill $site; wait $site
exit $rc
