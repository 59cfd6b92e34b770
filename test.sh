#!/usr/bin/env bash
# Builds and starts the site on port 8090 (or $PORT), runs the tests against it over HTTP, and
# stops it again.
set -eu
cd "$(dirname "$0")"
port=${PORT:-8090}
url=http://127.0.0.1:$port
mkdir -p .run
./start.sh "$port" > ".run/site-$port.log" 2>&1 &
site=$!
trap 'kill $site 2>/dev/null; wait $site' EXIT
# The first request compiles the master page and the menu.
until curl -sf -o /dev/null "$url/Admin/Clientlist.aspx"; do
	kill -0 $site 2>/dev/null || { cat ".run/site-$port.log"; exit 1; }
	sleep 1
done
SITE_URL=$url SITE_DB=$PWD/src/App_Data/Travel.db dotnet test tests
