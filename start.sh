#!/usr/bin/env bash
# Starts the site: creates the database when it is missing, then the SMTP sink,
# fastcgi-mono-server4 and nginx. Ctrl-C stops them all.
# Settings (environment): HTTP_PORT, FCGI_PORT, SMTP_PORT, SITE (the web root), RUN_DIR.
here=$(cd "$(dirname "$0")" && pwd)
HTTP_PORT=${HTTP_PORT:-8080}
FCGI_PORT=${FCGI_PORT:-9000}
SMTP_PORT=${SMTP_PORT:-25}
SITE=${SITE:-$here/src}
RUN_DIR=${RUN_DIR:-/tmp/telemarket-$HTTP_PORT}
export MONO_IOMAP=all

if [ "$SITE" = "$here/src" ]; then
    dotnet build -nologo -v q "$here/src/App.vbproj" || exit 1
fi

mkdir -p "$RUN_DIR" "$SITE"/images/{upload,service,pageicon,products}
[ -f "$SITE/App_Data/Marketing.db" ] || sqlite3 "$SITE/App_Data/Marketing.db" < "$SITE/App_Data/Marketing.sql"

pids=()
trap 'kill "${pids[@]}" 2>/dev/null; wait 2>/dev/null' INT TERM EXIT
/usr/bin/python3 -u -W ignore -m smtpd -n -c DebuggingServer "127.0.0.1:$SMTP_PORT" > "$RUN_DIR/mail.log" 2>&1 &
pids+=($!)
fastcgi-mono-server4 /applications=/:"$SITE" /socket=tcp:127.0.0.1:"$FCGI_PORT" > "$RUN_DIR/mono.log" 2>&1 &
pids+=($!)
sed -e "s|@RUN@|$RUN_DIR|g" -e "s|@SITE@|$SITE|g" -e "s|@HTTP_PORT@|$HTTP_PORT|g" -e "s|@FCGI_PORT@|$FCGI_PORT|g" \
    "$here/nginx.conf" > "$RUN_DIR/nginx.conf"
nginx -c "$RUN_DIR/nginx.conf" -p "$RUN_DIR" > "$RUN_DIR/nginx.log" 2>&1 &
pids+=($!)
echo "Site: http://127.0.0.1:$HTTP_PORT/Default.aspx (mail log: $RUN_DIR/mail.log)"
wait
