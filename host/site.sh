#!/usr/bin/env bash
# Installs what the page needs, builds it and serves src/ on 127.0.0.1: nginx in front of
# fastcgi-mono-server4, with stubs/ (vbnc) on the FastCGI server's PATH.
#   bash host/site.sh start   makes the database if it is missing and serves until stopped
#   bash host/site.sh test    serves with a fresh database, runs the tests, then stops
set -euo pipefail
mode=${1:-start}
root=$(cd "$(dirname "$0")/.." && pwd)
port=${PORT:-8080}
fcgi_port=${FCGI_PORT:-9000}
run=$root/.run
url=http://127.0.0.1:$port/PAssessment/PatientTypeRCateogryMapping.aspx

missing=""
for package in mono-fastcgi-server4 nginx-light libmono-sqlite4.0-cil sqlite3; do
    dpkg -s "$package" >/dev/null 2>&1 || missing="$missing $package"
done
if [ -n "$missing" ]; then
    apt-get update
    DEBIAN_FRONTEND=noninteractive apt-get install -y --no-install-recommends $missing
fi
dotnet build "$root/src/App.vbproj"

# jQuery and jQuery UI from npm, copied to where the page links them (jquery-ui.js less the
# require line that a browser cannot run).
(cd "$root" && npm ci --no-audit --no-fund)
theme=$root/src/jqueryui/css/cupertino
mkdir -p "$theme"
cp "$root/node_modules/jquery/dist/jquery.js" "$root/src/Script/jquery.js"
sed "/require('jquery')/d" "$root/node_modules/jquery-ui/jquery-ui.js" > "$root/src/Script/jquery-ui.js"
cp "$root/node_modules/jquery-ui/themes/cupertino/jquery-ui.css" "$theme/jquery-ui-1.10.0.custom.css"
cp -r "$root/node_modules/jquery-ui/themes/cupertino/images" "$theme/"

db=$root/src/App_Data/PAssessment.db
[ "$mode" = test ] && rm -f "$db"
[ -f "$db" ] || sqlite3 "$db" < "$root/src/App_Data/PAssessment.sql"

mkdir -p "$run"
cat > "$run/nginx.conf" <<CONF
daemon off;
pid $run/nginx.pid;
error_log $run/nginx-error.log;
events {}
http {
    access_log off;
    server {
        listen 127.0.0.1:$port;
        root $root/src;
        location / {
            include /etc/nginx/fastcgi_params;
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
            fastcgi_param PATH_INFO "";
            fastcgi_pass 127.0.0.1:$fcgi_port;
        }
    }
}
CONF
PATH="$root/stubs:$PATH" fastcgi-mono-server4 --applications=/:"$root/src" \
    --socket=tcp:127.0.0.1:$fcgi_port > "$run/fastcgi.log" 2>&1 &
fastcgi=$!
nginx -c "$run/nginx.conf" &
web=$!
trap 'kill $web $fastcgi 2>/dev/null || true; wait' EXIT
trap 'exit 130' INT TERM
# The first request compiles the page's markup, which takes a while.
for try in $(seq 1 60); do
    curl -sf -o /dev/null "$url" && break
    sleep 2
done

if [ "$mode" = test ]; then
    SITE_URL=$url dotnet test "$root/tests/Tests.vbproj"
else
    echo "Serving $url (Ctrl+C stops)"
    wait $fastcgi
fi
