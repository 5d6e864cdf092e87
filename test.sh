#!/bin/sh
# Installs what is missing, builds, starts the site on a free port with the test rows (App_Data/stores.db is
# made anew from db/schema.sql and tests/seed.sql), runs the tests and stops the site, passing or failing.
set -e
cd "$(dirname "$0")"
port=$(python3 -c 'import socket; s = socket.socket(); s.bind(("127.0.0.1", 0)); print(s.getsockname()[1])')
rm -f App_Data/stores.db
SEED=tests/seed.sql PORT=$port EXTRA_PACKAGES="chromium chromium-driver" setsid ./start.sh &
site=$!
trap 'kill -- -$site 2>/dev/null' EXIT
until curl -s -o /dev/null --max-time 60 "http://127.0.0.1:$port/src/StoreRequisitionStatus.aspx"; do
    kill -0 $site
    sleep 2
done
SITE_URL=http://127.0.0.1:$port dotnet test tests/App.Tests
