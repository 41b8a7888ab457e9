#!/bin/bash
# Builds the site and the SQL Server stand-in, then starts the stand-in (fresh database from
# src/App_Data/Travel_System_Centralized.sql), fastcgi-mono-server4 and nginx, all on 127.0.0.1.
#   bash start.sh        serve until Ctrl-C
#   bash start.sh test   serve, run the tests in tests/, stop; exits with the tests' exit code
set -e
cd "$(dirname "$0")"
ROOT=$PWD
export SQL_PORT=${SQL_PORT:-11433} FCGI_PORT=${FCGI_PORT:-9100} HTTP_PORT=${HTTP_PORT:-8080}
export RUN=$(mktemp -d) SITE=$ROOT/src USER_NAME=$(id -un)
PIDS=
trap 'kill $PIDS 2>/dev/null; wait; rm -rf "$RUN"' EXIT
trap 'exit 130' INT TERM

listening() { grep -q ":$(printf %04X "$1") 0\+:0000 0A" /proc/net/tcp /proc/net/tcp6; }
await() { # port, pid, name
  for i in $(seq 600); do
    listening "$1" && return
    kill -0 "$2" 2>/dev/null || { echo "$3 stopped" >&2; exit 1; }
    sleep 0.1
  done
  echo "$3 does not listen on $1" >&2; exit 1
}

for p in $SQL_PORT $FCGI_PORT $HTTP_PORT; do listening $p && { echo "port $p is in use" >&2; exit 1; }; done
dotnet build src/App.vbproj -nologo -v q
dotnet build stubs/SqlServer -nologo -v q -o "$RUN/sql"
SQL_DLL=$(ls "$RUN"/sql/*.runtimeconfig.json); SQL_DLL=${SQL_DLL%.runtimeconfig.json}.dll

dotnet "$SQL_DLL" "$SQL_PORT" "$ROOT/src/App_Data/Travel_System_Centralized.sql" & PIDS="$PIDS $!"
await "$SQL_PORT" $! "SQL Server stand-in"
# Mono compiles any App_Code folder at run time (and has no VB compiler): it serves a copy of
# the site root made of links to everything but App_Code, whose code is already in bin/App.dll.
# Its web.config is a copy whose connection string names SQL_PORT.
mkdir "$RUN/site"
for f in src/*; do case $f in src/App_Code|src/web.config) ;; *) ln -s "$ROOT/$f" "$RUN/site/" ;; esac; done
sed "s/127\.0\.0\.1,11433/127.0.0.1,$SQL_PORT/" src/web.config > "$RUN/site/web.config"
MONO_IOMAP=all fastcgi-mono-server4 /applications=/:"$RUN/site" /socket=tcp:127.0.0.1:"$FCGI_PORT" & PIDS="$PIDS $!"
await "$FCGI_PORT" $! fastcgi-mono-server4
envsubst '${RUN} ${SITE} ${HTTP_PORT} ${FCGI_PORT} ${USER_NAME}' < host/nginx.conf > "$RUN/nginx.conf"
nginx -c "$RUN/nginx.conf" -p "$RUN" -e "$RUN/error.log" & PIDS="$PIDS $!"
await "$HTTP_PORT" $! nginx
export SITE_URL=http://127.0.0.1:$HTTP_PORT

if [ "$1" != test ]; then
  echo "Site: $SITE_URL/Admin/login.aspx  (Ctrl-C stops)"
  wait
  exit
fi

# The first request loads the application in Mono; wait until it answers.
for i in $(seq 120); do
  case $(curl -s -o /dev/null -w '%{http_code}' --max-time 60 "$SITE_URL/Admin/login.aspx") in
    000|502|503|504) sleep 1 ;;
    *) break ;;
  esac
done
set -o pipefail
rc=0
dotnet test tests/ 2>&1 | tee "$RUN/test.log" || rc=$?
sed -nE 's/.*Failed: *([0-9]+), Passed: *([0-9]+).*/\2 passed, \1 failed/p' "$RUN/test.log"
exit $rc
