#!/usr/bin/env bash
# Starts the site on http://127.0.0.1:8080/ with fresh sample data: the SQL Server stand-in,
# an SMTP receiver for the site's e-mails (messages land in out/run/mail), fastcgi-mono-server4
# and nginx. Ctrl-C (or ending this script) stops them all.
set -eu
top=$(cd "$(dirname "$0")" && pwd)
run=$top/out/run
port=${SITE_PORT:-8080}
[ "${SKIP_BUILD:-}" = 1 ] || dotnet build "$top/Portal.slnx" -nologo -v q >&2
rm -rf "$run"
mkdir -p "$run/mail" "$run/nginx"
pids=()
trap 'kill "${pids[@]}" 2>/dev/null; wait 2>/dev/null' EXIT
trap 'exit 0' INT TERM

wait_for() { # FILE TEXT: waits until FILE holds TEXT
  for _ in $(seq 300); do grep -q "$2" "$1" 2>/dev/null && return 0; sleep 0.2; done
  echo "start.sh: $1 never said '$2'" >&2; cat "$1" >&2; exit 1
}

catalog() { # NAME KIND: a catalog from db/KIND.sql and its sample data
  echo "--catalog $1=$top/db/$2.sql,$top/stubs/SqlServer/sample/$2.sql"
}
dotnet "$top/stubs/SqlServer/bin/SqlServer.dll" --port 14330 --data "$run/data" \
  $(catalog DEMO company) $(catalog DEMOSV service) $(catalog DYNAMICS dynamics) > "$run/sqlserver.log" 2>&1 &
pids+=($!)
wait_for "$run/sqlserver.log" listening

/usr/bin/python3 -m aiosmtpd -n -l 127.0.0.1:2525 -c aiosmtpd.handlers.Mailbox "$run/mail" > "$run/smtp.log" 2>&1 &
pids+=($!)

MONO_IOMAP=all fastcgi-mono-server4 --applications=/:"$top/out/site" --socket=tcp:127.0.0.1:9000 \
  --printlog --loglevels=Standard > "$run/fastcgi.log" 2>&1 &
pids+=($!)

sed -e "s|@RUN@|$run|g" -e "s|@SITE@|$top/out/site|g" -e "s|@PORT@|$port|g" "$top/build/nginx.conf" > "$run/nginx/nginx.conf"
nginx -c "$run/nginx/nginx.conf" &
pids+=($!)

for _ in $(seq 300); do
  curl -s -o /dev/null "http://127.0.0.1:$port/Default.aspx" && break; sleep 0.2
done
echo "Site running: open http://127.0.0.1:$port/Default.aspx"
wait
