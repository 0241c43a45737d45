#!/usr/bin/env bash
# Builds the site and serves src/ on http://127.0.0.1:$PORT/ (8080 unless PORT is set):
# nginx in front of Debian's fastcgi-mono-server4 (on FASTCGI_PORT, PORT + 1 unless set).
# Runs until stopped (Ctrl+C or TERM), then stops what it started.
set -eu
here=$(cd "$(dirname "$0")" && pwd)
site=$here/src
port=${PORT:-8080}
fastcgi_port=${FASTCGI_PORT:-$((port + 1))}

dotnet build "$site/App.CSharp.csproj" -nologo -v quiet
[ -f "$site/App_Data/aspnetdb.sqlite" ] || sqlite3 "$site/App_Data/aspnetdb.sqlite" < "$site/App_Data/aspnetdb.sql"

run=$(mktemp -d)
trap 'kill $(jobs -p) 2>/dev/null; wait; rm -rf "$run"' EXIT
trap 'exit 0' INT TERM
sed -e "s|@PORT@|$port|" -e "s|@FASTCGI_PORT@|$fastcgi_port|" -e "s|@SITE@|$site|" -e "s|@RUN@|$run|" \
  "$here/nginx.conf" > "$run/nginx.conf"
fastcgi-mono-server4 /applications=/:"$site"/ /socket=tcp:127.0.0.1:"$fastcgi_port" &
nginx -c "$run/nginx.conf" -e "$run/error.log" -g 'daemon off;' &
echo "Serving $site on http://127.0.0.1:$port/"
wait -n
