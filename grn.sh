#!/usr/bin/env bash
# The GRN page's site: ./grn.sh start | stop | test
#   (GRN_PORT, 8080 unless set, picks the port)
#   start: installs missing Debian packages, builds, creates the data store and serves
#          http://127.0.0.1:8080/PharmacyStore/GRN.aspx (nginx + fastcgi-mono-server4)
#   stop:  stops the site
#   test:  start, run the tests in tests/, stop; ends with "N passed, N failed"
set -euo pipefail
cd "$(dirname "$0")"
PORT=${GRN_PORT:-8080} RUN=$PWD/run WWW=$PWD/run/www
export GRN_PORT=$PORT
export MONO_IOMAP=all DOTNET_CLI_TELEMETRY_OPTOUT=1 DOTNET_NOLOGO=1

install() {
  local missing=()
  for p in mono-complete mono-fastcgi-server4 nginx sqlite3 libsqlite3-0 curl; do
    dpkg -s "$p" >/dev/null 2>&1 || missing+=("$p")
  done
  if [ ${#missing[@]} -gt 0 ]; then
    apt-get update -qq
    DEBIAN_FRONTEND=noninteractive apt-get install -y -qq "${missing[@]}" >/dev/null
  fi
}

stop() {
  for f in "$RUN"/nginx.pid "$RUN"/fastcgi.pid; do
    [ -f "$f" ] && kill "$(cat "$f")" 2>/dev/null || true
    rm -f "$f"
  done
  sleep 1
}

start() {
  install
  stop
  dotnet build src/App.vbproj -c Release -nologo -v q -clp:ErrorsOnly
  rm -rf "$WWW" && mkdir -p "$WWW/bin" "$RUN/nginx"
  cp src/bin/Release/net48/App.dll src/bin/Release/net48/Stubs.dll web/bin/App.compiled "$WWW/bin/"
  cp web/PrecompiledApp.config "$WWW/"
  rm -f "$RUN/grn.db"
  sqlite3 "$RUN/grn.db" < stubs/schema.sql
  sqlite3 "$RUN/grn.db" < stubs/seed.sql
  sed -e "s|@DB@|$RUN/grn.db|" -e "s|@LOG@|$RUN/grn.log|" web/web.config > "$WWW/web.config"
  cat > "$RUN/nginx.conf" <<CONF
daemon on;
pid $RUN/nginx.pid;
error_log $RUN/nginx/error.log;
events {}
http {
  access_log $RUN/nginx/access.log;
  client_body_temp_path $RUN/nginx/body;
  fastcgi_temp_path $RUN/nginx/fastcgi;
  proxy_temp_path $RUN/nginx/proxy;
  uwsgi_temp_path $RUN/nginx/uwsgi;
  scgi_temp_path $RUN/nginx/scgi;
  server {
    listen 127.0.0.1:$PORT;
    root $WWW;
    location / {
      include /etc/nginx/fastcgi_params;
      fastcgi_split_path_info ^(.+?\.aspx)(/.*)\$;
      fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
      fastcgi_param PATH_INFO \$fastcgi_path_info;
      fastcgi_pass 127.0.0.1:$((PORT + 1000));
    }
  }
}
CONF
  (cd "$WWW" && { setsid nohup fastcgi-mono-server4 /applications=/:"$WWW" /socket=tcp:127.0.0.1:$((PORT + 1000)) \
      > "$RUN/fastcgi.out" 2>&1 < /dev/null & echo $! > "$RUN/fastcgi.pid"; })
  nginx -c "$RUN/nginx.conf" -p "$RUN/nginx"
  for i in $(seq 1 60); do
    if curl -sf -o /dev/null http://127.0.0.1:$PORT/PharmacyStore/GRN.aspx; then
      echo "site: http://127.0.0.1:$PORT/PharmacyStore/GRN.aspx"; return 0
    fi
    sleep 1
  done
  echo "site did not start; see $RUN/fastcgi.out and $RUN/grn.log" >&2; return 1
}

tests() {
  start
  dotnet build tests/Tests.vbproj -c Release -nologo -v q -clp:ErrorsOnly
  local runner; runner=$(ls "${NUGET_PACKAGES:-$HOME/.nuget/packages}"/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
  set +e
  mono "$runner" tests/bin/Release/net48/Tests.dll -noshadow -parallel none | tee "$RUN/tests.out"
  local rc=${PIPESTATUS[0]}
  set -e
  stop
  sed -nE 's/.*Total: ([0-9]+), Errors: ([0-9]+), Failed: ([0-9]+), Skipped: ([0-9]+).*/\1 \2 \3 \4/p' "$RUN/tests.out" |
    awk '{t+=$1; f+=$2+$3; s+=$4} END {printf "%d passed, %d failed\n", t-f-s, f}'
  return "$rc"
}

case "${1:-}" in
  start) start ;;
  stop) stop ;;
  test) tests ;;
  *) echo "usage: $0 start|stop|test" >&2; exit 2 ;;
esac
