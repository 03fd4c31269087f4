#!/usr/bin/env bash
# The project's one script.
#   ./run.sh test    install what is missing, build, start MariaDB and the site if they are not running,
#                    load the schema into a fresh database, run the tests, stop what it started
#   ./run.sh start   install what is missing, build, start MariaDB and the site, print the address
#   ./run.sh stop    stop MariaDB and the site
# Settings (environment): MLMS_DB_PORT (3307), MLMS_HTTP_PORT (8080), MLMS_FCGI_PORT (9000), MLMS_RUN (build/run).
set -euo pipefail
ROOT=$(cd "$(dirname "$0")" && pwd)
DB_PORT=${MLMS_DB_PORT:-3307}
HTTP_PORT=${MLMS_HTTP_PORT:-8080}
FCGI_PORT=${MLMS_FCGI_PORT:-9000}
RUN=${MLMS_RUN:-$ROOT/build/run}
SITE=$ROOT/build/site
DB_SOCK=$RUN/mysqld.sock
export MONO_IOMAP=all

install() {
  local need=""
  for c in mono fastcgi-mono-server4 nginx mariadbd pdftotext; do command -v $c >/dev/null || need=1; done
  [ -e /usr/share/fonts/truetype/dejavu/DejaVuSans.ttf ] || need=1
  [ -z "$need" ] && return 0
  echo "== installing Mono, fastcgi-mono-server4, nginx, MariaDB, poppler-utils"
  apt-get update -q
  DEBIAN_FRONTEND=noninteractive apt-get install -y -q --no-install-recommends \
    mono-complete mono-fastcgi-server4 nginx mariadb-server poppler-utils fonts-dejavu-core
}

build() {
  echo "== building"
  mkdir -p "$SITE" "$RUN/mail" "$RUN/tmp"
  dotnet build "$ROOT/001_EvroLorModulesMightyLMS/src/EvroLorModulesMightyLMS.vbproj" -nologo -v q \
    -o "$SITE/bin" -p:SiteDir="$SITE/"
  cp -r "$ROOT/stubs/site/." "$SITE/"
  rm -f "$SITE/vbnc" "$SITE/nginx.conf"
  sed -i "s|@DB_PORT@|$DB_PORT|; s|@MAIL_DIR@|$RUN/mail|" "$SITE/web.config"
  sed "s|@RUN@|$RUN|g; s|@SITE@|$SITE|g; s|@HTTP_PORT@|$HTTP_PORT|; s|@FCGI_PORT@|$FCGI_PORT|" \
    "$ROOT/stubs/site/nginx.conf" > "$RUN/nginx.conf"
}

sql() { mariadb --no-defaults -uroot --socket="$DB_SOCK" "$@"; }
db_running() { mariadb-admin --no-defaults -uroot --socket="$DB_SOCK" ping >/dev/null 2>&1; }
wait_for() { for _ in $(seq 1 "$2"); do eval "$1" && return 0; sleep 0.5; done; echo "timed out: $1" >&2; return 1; }

db_start() {
  db_running && return 1
  echo "== starting MariaDB on 127.0.0.1:$DB_PORT"
  if [ ! -d "$RUN/db" ]; then
    mariadb-install-db --no-defaults --user=root --datadir="$RUN/db" --auth-root-authentication-method=socket \
      --skip-test-db >"$RUN/db-install.log" 2>&1
  fi
  mariadbd --no-defaults --user=root --datadir="$RUN/db" --socket="$DB_SOCK" --port="$DB_PORT" \
    --bind-address=127.0.0.1 --pid-file="$RUN/mysqld.pid" --log-error="$RUN/mysqld.log" >/dev/null 2>&1 &
  wait_for db_running 120
  sql -e "CREATE USER IF NOT EXISTS 'mlms'@'127.0.0.1' IDENTIFIED BY 'mlms'; GRANT ALL ON mightylms.* TO 'mlms'@'127.0.0.1';"
}

# Loads the module's schema and the stand-in's tables; with "fresh" the database is dropped first.
db_load() {
  [ "${1:-}" = fresh ] && sql -e "DROP DATABASE IF EXISTS mightylms"
  sql -e "CREATE DATABASE IF NOT EXISTS mightylms"
  sql mightylms < "$ROOT/002_EvroLorModulesMightyLMSSqlDataPr/src/MightyLMS.MariaDB.sql"
  sql mightylms < "$ROOT/stubs/DotNetNuke/DotNetNuke.MariaDB.sql"
}

site_running() { curl -s -o /dev/null "http://127.0.0.1:$HTTP_PORT/SignIn.aspx"; }

site_start() {
  site_running && return 1
  echo "== starting the site on http://127.0.0.1:$HTTP_PORT/"
  PATH="$ROOT/stubs/site:$PATH" TMPDIR="$RUN/tmp" fastcgi-mono-server4 --applications=/:"$SITE" \
    --socket=tcp:127.0.0.1:"$FCGI_PORT" >"$RUN/fcgi.log" 2>&1 &
  echo $! > "$RUN/fcgi.pid"
  wait_for "(exec 3<>/dev/tcp/127.0.0.1/$FCGI_PORT) 2>/dev/null" 120
  mkdir -p "$RUN/nginx-body"
  nginx -c "$RUN/nginx.conf" -e "$RUN/nginx-error.log" >/dev/null 2>&1 &
  wait_for "curl -s -o /dev/null -m 120 http://127.0.0.1:$HTTP_PORT/SignIn.aspx" 240
}

site_stop() {
  [ -f "$RUN/nginx.pid" ] && kill "$(cat "$RUN/nginx.pid")" 2>/dev/null || true
  [ -f "$RUN/fcgi.pid" ] && kill "$(cat "$RUN/fcgi.pid")" 2>/dev/null || true
  rm -f "$RUN/nginx.pid" "$RUN/fcgi.pid"
}

db_stop() { db_running && mariadb-admin --no-defaults -uroot --socket="$DB_SOCK" shutdown || true; }

case "${1:-}" in
  test)
    install; build
    started_db=""; started_site=""
    db_start && started_db=1
    trap '[ -n "$started_site" ] && site_stop; [ -n "$started_db" ] && db_stop' EXIT
    db_load fresh
    rm -rf "$RUN/mail"; mkdir -p "$RUN/mail"
    site_start && started_site=1
    export MLMS_BASE_URL="http://127.0.0.1:$HTTP_PORT" MLMS_DB="Server=127.0.0.1;Port=$DB_PORT;Database=mightylms;User ID=mlms;Password=mlms;" \
      MLMS_MAIL_DIR="$RUN/mail" MLMS_SITE_DIR="$SITE"
    rc=0
    dotnet test "$ROOT/tests/MightyLMS.Tests.vbproj" -nologo | tee "$RUN/test.log" || rc=$?
    sed -n 's/.*Failed: *\([0-9]*\), Passed: *\([0-9]*\),.*/tests: \2 passed, \1 failed/p' "$RUN/test.log"
    exit $rc
    ;;
  start)
    install; build
    db_start || true
    db_load
    site_start || true
    echo
    echo "MightyLMS is running at http://127.0.0.1:$HTTP_PORT/Default.aspx?tabid=1&mid=1"
    echo "Sign in (stand-in, no password): http://127.0.0.1:$HTTP_PORT/SignIn.aspx"
    echo "  host = SuperUser, admin = portal administrator, user1..user4 = registered users"
    echo "Mail is delivered as .eml files into $RUN/mail. Stop with: ./run.sh stop"
    ;;
  stop) site_stop; db_stop ;;
  *) echo "usage: $0 test|start|stop" >&2; exit 2 ;;
esac
