#!/usr/bin/env bash
# Shared by start.sh and test.sh (sourced): installs what is missing, starts PostgreSQL, creates the
# database and loads the schema and stubs/seed.sql, installs the front-end libraries, builds src/bin/App.dll
# and starts the web host (fastcgi-mono-server4 behind nginx) at http://127.0.0.1:$PORT/, which stops when the script exits.
set -euo pipefail
ROOT=$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)
PORT=${PORT:-8080}
FCGI_PORT=${FCGI_PORT:-9000}
RUN=$ROOT/.run

need=""
for p in mono-complete mono-fastcgi-server4 nginx-light postgresql curl; do
  dpkg -s "$p" >/dev/null 2>&1 || need="$need $p"
done
command -v npm >/dev/null || need="$need npm"
if [ -n "$need" ]; then
  apt-get update
  DEBIAN_FRONTEND=noninteractive apt-get install -y $need
fi

# Database
pg_lsclusters -h | while read -r ver cluster _; do pg_ctlcluster "$ver" "$cluster" start 2>/dev/null || true; done
sql() { su postgres -c "psql -tAc \"$1\""; }
[ "$(sql "SELECT 1 FROM pg_roles WHERE rolname='incidentreport'")" = 1 ] ||
  sql "CREATE ROLE incidentreport LOGIN PASSWORD 'incidentreport'"
[ "$(sql "SELECT 1 FROM pg_database WHERE datname='incidentreport'")" = 1 ] ||
  su postgres -c "createdb -O incidentreport incidentreport"
PGPASSWORD=incidentreport psql -h localhost -U incidentreport -d incidentreport -q -v ON_ERROR_STOP=1 \
  -f "$ROOT/src/App_Data/schema.sql" -f "$ROOT/stubs/seed.sql"

# Front-end libraries, at the paths that the page names
(cd "$ROOT" && npm ci --no-audit --no-fund --silent)
nm=$ROOT/node_modules web=$ROOT/src
install -D -m644 "$nm/jquery/jquery.js" "$web/jqueryui/js/jquery-1.9.0.js"
install -D -m644 "$nm/jquery-ui-dist/jquery-ui.js" "$web/jqueryui/js/jquery-ui-1.10.0.custom.js"
install -D -m644 "$nm/jquery-ui-themes/themes/cupertino/jquery-ui.css" "$web/jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css"
cp -r "$nm/jquery-ui-themes/themes/cupertino/images" "$web/jqueryui/css/cupertino/"
install -D -m644 "$nm/jquery-datetimepicker/build/jquery.datetimepicker.full.js" "$web/DatePicker/jquery.datetimepicker.js"
install -D -m644 "$nm/jquery-datetimepicker/jquery.datetimepicker.css" "$web/CSS/jquery.datetimepicker.css"

# Build
dotnet build "$web/App.vbproj" -nologo -v q

# Web host; the sign-in stand-in is linked into the web root
stop_host() {
  [ -f "$RUN/nginx.pid" ] && kill "$(cat "$RUN/nginx.pid")" 2>/dev/null || true
  [ -f "$RUN/fastcgi.pid" ] && kill "$(cat "$RUN/fastcgi.pid")" 2>/dev/null || true
  rm -f "$RUN/nginx.pid" "$RUN/fastcgi.pid"
}
stop_host
trap stop_host EXIT
mkdir -p "$RUN"
ln -sfn ../stubs/SignIn.aspx "$web/SignIn.aspx"
PATH=$ROOT/stubs:$PATH fastcgi-mono-server4 /applications=/:"$web" /socket=tcp:127.0.0.1:$FCGI_PORT \
  >"$RUN/fastcgi.log" 2>&1 &
echo $! >"$RUN/fastcgi.pid"
cat >"$RUN/nginx.conf" <<CONF
worker_processes 1; pid $RUN/nginx.pid; error_log $RUN/nginx-error.log;
events { worker_connections 64; }
http {
  access_log off;
  client_body_temp_path $RUN/nb; fastcgi_temp_path $RUN/nf; proxy_temp_path $RUN/np;
  uwsgi_temp_path $RUN/nu; scgi_temp_path $RUN/ns;
  server {
    listen 127.0.0.1:$PORT; root $web;
    location / {
      fastcgi_pass 127.0.0.1:$FCGI_PORT;
      include /etc/nginx/fastcgi_params;
      fastcgi_param PATH_INFO "";
      fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
    }
  }
}
CONF
nginx -c "$RUN/nginx.conf"
for _ in $(seq 120); do
  curl -sf -o /dev/null "http://127.0.0.1:$PORT/SignIn.aspx" && break
  sleep 1
done
curl -sf -o /dev/null "http://127.0.0.1:$PORT/SignIn.aspx" || { echo "the web host did not start: $RUN/fastcgi.log" >&2; exit 1; }
