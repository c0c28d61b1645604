#!/usr/bin/env bash
# Starts the site on http://127.0.0.1:8080/ with fresh sample data: the SQL Server stand-in,
# an SMTP receiver for the site's e-mails (messages land in out/run/mail), fastcgi-mono-server4
# and nginx, serving a copy of the built site (out/run/site). Ctrl-C stops them all.
# SITE_PORT=N runs another instance beside it: the site on port N, its servers on N+1 (FastCGI),
# N+2 (SQL) and N+3 (SMTP), its files in out/run-N.
set -eu
top=$(cd "$(dirname "$0")" && pwd)
run=$top/out/run
port=${SITE_PORT:-8080}
fcgi_port=9000 sql_port=14330 smtp_port=2525
[ -z "${SITE_PORT:-}" ] || { run=$run-$port fcgi_port=$((port + 1)) sql_port=$((port + 2)) smtp_port=$((port + 3)); }
[ "${SKIP_BUILD:-}" = 1 ] || dotnet build "$top/Portal.slnx" -nologo -v q >&2
rm -rf "$run"
mkdir -p "$run/mail" "$run/nginx"
cp -r "$top/out/site" "$run/site"
pids=()
trap 'kill "${pids[@]}" 2>/dev/null; wait 2>/dev/null' EXIT
trap 'exit 0' INT TERM

wait_for() { # FILE TEXT: waits until FILE holds TEXT
  for _ in $(seq 300); do grep -q "$2" "$1" 2>/dev/null && return 0; sleep 0.2; done
  echo "start.sh: $1 never said '$2'" >&2; cat "$1" >&2; exit 1
}

catalog() { # NAME KIND [,MORE.sql]: a catalog from db/KIND.sql and its sample data
  echo "--catalog $1=$top/db/$2.sql,$top/stubs/SqlServer/sample/$2.sql${3:-}"
}
sed -i "s|127\.0\.0\.1,[0-9]*|127.0.0.1,$sql_port|" "$run/site/web.config"
echo "UPDATE [CONTROL_INFO] SET [EMAIL_PORT_NO] = $smtp_port;" > "$run/smtp-port.sql"
dotnet "$top/stubs/SqlServer/bin/SqlServer.dll" --port $sql_port --data "$run/data" $(catalog DEMO company) \
  $(catalog DEMOSV service ",$run/smtp-port.sql") $(catalog DYNAMICS dynamics) \
  $(catalog DEMO2 company ",$top/stubs/SqlServer/sample/company2.sql") $(catalog DEMO2SV service ",$run/smtp-port.sql") \
  > "$run/sqlserver.log" 2>&1 &
pids+=($!)
wait_for "$run/sqlserver.log" listening

/usr/bin/python3 -m aiosmtpd -n -l 127.0.0.1:$smtp_port -c aiosmtpd.handlers.Mailbox "$run/mail" > "$run/smtp.log" 2>&1 &
pids+=($!)

MONO_IOMAP=all fastcgi-mono-server4 --applications=/:"$run/site" --socket=tcp:127.0.0.1:$fcgi_port \
  --printlog --loglevels=Standard > "$run/fastcgi.log" 2>&1 &
pids+=($!)

sed -e "s|@RUN@|$run|g" -e "s|@SITE@|$run/site|g" -e "s|@PORT@|$port|g" -e "s|@FCGI@|$fcgi_port|g" "$top/build/nginx.conf" > "$run/nginx/nginx.conf"
nginx -c "$run/nginx/nginx.conf" &
pids+=($!)

# Waits on a static file: a page would open a session, which the demonstration's one-user count keeps.
for _ in $(seq 300); do
  curl -sf -o /dev/null "http://127.0.0.1:$port/signature.js" && break; sleep 0.2
done
echo "Site running: open http://127.0.0.1:$port/Default.aspx"
wait
