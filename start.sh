#!/usr/bin/env bash
# Builds the site and starts it on this machine (as root): PostgreSQL with the database, schema and
# sample data created when missing, fastcgi-mono-server4, and nginx on 127.0.0.1:$PORT. Prints the
# form's URL for a sample request. Run it again to rebuild and restart.
set -euo pipefail
cd "$(dirname "$0")"
root=$PWD
run=$root/.run
PORT=${PORT:-8080}
FASTCGI_PORT=${FASTCGI_PORT:-9000}
mkdir -p "$run/tmp"

# PostgreSQL: the first cluster, started when down; the database is made once.
read -r pg_version pg_cluster _ pg_status _ < <(pg_lsclusters --no-header | head -n 1)
[ "$pg_status" = online ] || pg_ctlcluster "$pg_version" "$pg_cluster" start
as_postgres() { runuser -u postgres -- "$@"; }
if ! as_postgres psql -tAc "SELECT 1 FROM pg_roles WHERE rolname = 'bloodbank'" | grep -q 1; then
  as_postgres psql -qc "CREATE ROLE bloodbank LOGIN PASSWORD 'bloodbank'"
fi
if ! as_postgres psql -tAc "SELECT 1 FROM pg_database WHERE datname = 'bloodbank'" | grep -q 1; then
  as_postgres createdb -O bloodbank bloodbank
  PGPASSWORD=bloodbank psql -h localhost -U bloodbank -d bloodbank -q -v ON_ERROR_STOP=1 -f db/schema.sql -f db/sample.sql
fi

# Client libraries, where the page's head links them.
[ -d node_modules/jquery-ui-themes ] || npm ci --no-audit --no-fund
mkdir -p web/jqueryui/js web/jqueryui/css/cupertino
cp node_modules/jquery/jquery.js web/jqueryui/js/jquery-1.9.1.js
# The package's file begins with a CommonJS require of jQuery, which a browser lacks.
sed '/^var jQuery = require/d' node_modules/jquery-ui/jquery-ui.js > web/jqueryui/js/jquery-ui-1.10.5.js
cp node_modules/jquery-ui-themes/themes/cupertino/jquery-ui.css web/jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css
cp -r node_modules/jquery-ui-themes/themes/cupertino/images web/jqueryui/css/cupertino/

dotnet build src/App.vbproj -nologo -v quiet

# The host: stop what an earlier run started, then fastcgi-mono-server4 behind nginx.
for name in fastcgi nginx; do
  if [ -f "$run/$name.pid" ]; then kill "$(cat "$run/$name.pid")" 2>/dev/null || true; rm -f "$run/$name.pid"; fi
done
sleep 1
setsid fastcgi-mono-server4 /applications=/:"$root/web" /socket=tcp:127.0.0.1:"$FASTCGI_PORT" \
  > "$run/fastcgi.log" 2>&1 < /dev/null &
echo $! > "$run/fastcgi.pid"
cat > "$run/nginx.conf" <<CONF
worker_processes 1;
pid $run/nginx.pid;
error_log $run/nginx-error.log;
events {}
http {
    access_log off;
    client_body_temp_path $run/tmp/body;
    fastcgi_temp_path $run/tmp/fastcgi;
    proxy_temp_path $run/tmp/proxy;
    uwsgi_temp_path $run/tmp/uwsgi;
    scgi_temp_path $run/tmp/scgi;
    server {
        listen 127.0.0.1:$PORT;
        root $root/web;
        location / {
            fastcgi_pass 127.0.0.1:$FASTCGI_PORT;
            include /etc/nginx/fastcgi_params;
            fastcgi_param PATH_INFO "";
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
        }
    }
}
CONF
nginx -e "$run/nginx-error.log" -c "$run/nginx.conf"

url="http://127.0.0.1:$PORT/BloodBank/EnterCrossMatches.aspx?RequestCode=R001&EditVal="
for _ in $(seq 60); do
  curl -fs -o /dev/null "$url" && break
  sleep 1
done
curl -fs -o /dev/null "$url" || { echo "the site did not answer; see $run/fastcgi.log" >&2; exit 1; }
echo "The Cross Match entry form: $url"
