#!/bin/sh
# Installs what is missing, builds, makes the database if absent (with the rows of $SEED, if given) and
# serves the screen at http://127.0.0.1:${PORT:-8080}/src/StoreRequisitionStatus.aspx until stopped.
set -e
cd "$(dirname "$0")"
PORT=${PORT:-8080}
packages="mono-runtime libmono-system-web4.0-cil libmono-system-web-extensions4.0-cil libmono-sqlite4.0-cil
          mono-fastcgi-server4 nginx-light sqlite3 $EXTRA_PACKAGES"
if ! dpkg -s $packages >/dev/null 2>&1; then
    apt-get update
    DEBIAN_FRONTEND=noninteractive apt-get install -y --no-install-recommends $packages
fi
[ -d node_modules ] || npm ci --no-audit --no-fund
dotnet build src/App.vbproj
mkdir -p App_Data Jscript/Startercode jqueryui/css/cupertino
cat node_modules/jquery/dist/jquery.min.js node_modules/jquery-ui-dist/jquery-ui.min.js > Jscript/Startercode/Starter.js
cp node_modules/jquery-ui-dist/jquery-ui.min.css jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css
cp -r node_modules/jquery-ui-dist/images jqueryui/css/cupertino/
[ -f App_Data/stores.db ] || cat db/schema.sql $SEED | sqlite3 App_Data/stores.db

run=$(mktemp -d)
cat > "$run/nginx.conf" <<CONF
daemon off;
user $(id -un);
pid $run/nginx.pid;
error_log stderr;
events {}
http {
    include /etc/nginx/mime.types;
    access_log off;
    log_not_found off;
    client_body_temp_path $run;
    fastcgi_temp_path $run;
    server {
        listen 127.0.0.1:$PORT;
        root $PWD;
        # Static files, and the favicon.ico that browsers ask for, stay with nginx: after Mono answers a 404, a later
        # Response.End can fail to stop its page (an export then carries the page after it).
        location ~* \.(js|css|png|gif|ico)\$ { }
        location / {
            include /etc/nginx/fastcgi_params;
            fastcgi_param PATH_INFO "";
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
            fastcgi_pass unix:$run/mono.sock;
        }
    }
}
CONF
PATH="$PWD/stubs:$PATH" fastcgi-mono-server4 --applications=/:"$PWD" --socket=unix --filename="$run/mono.sock" &
trap 'kill $! 2>/dev/null; rm -rf "$run"' EXIT
trap 'exit 143' INT TERM
echo "Serving http://127.0.0.1:$PORT/src/StoreRequisitionStatus.aspx"
nginx -p "$run" -c "$run/nginx.conf"
