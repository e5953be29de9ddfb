#!/bin/bash
# ./run.sh start: builds, loads the schema and seed into MariaDB, starts the SMTP receiver and the
# site (fastcgi-mono-server4 behind nginx) and prints the address. ./run.sh test: the same, then the tests.
set -e
cd "$(dirname "$0")"
top=$PWD run=$PWD/.run
export MONO_IOMAP=all TMPDIR=$run/tmp
for p in $run/*.pid; do [ -f "$p" ] && kill "$(cat "$p")" 2>/dev/null || true; done
rm -rf "$run" && mkdir -p "$run/tmp"
dotnet build src/sammmobile.vbproj -nologo -v q
service mariadb start >/dev/null
mysql < db/schema.sql && mysql < db/seed.sql
/usr/bin/python3 -m aiosmtpd -n -l 127.0.0.1:2525 -c aiosmtpd.handlers.Mailbox "$run/mail" > "$run/smtp.log" 2>&1 & echo $! > "$run/smtp.pid"
fastcgi-mono-server4 /applications=/:"$top/src" /socket=tcp:127.0.0.1:9005 > "$run/mono.log" 2>&1 & echo $! > "$run/mono.pid"
cat > "$run/nginx.conf" <<EOF
pid $run/nginx.pid; error_log $run/nginx.log;
events {}
http { access_log off; server { listen 127.0.0.1:8085; root $top/src;
  location = / { return 302 /mob_app_nuevaSol.aspx; }
  location / { include /etc/nginx/fastcgi_params; fastcgi_param PATH_INFO ""; fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name; fastcgi_pass 127.0.0.1:9005; } } }
EOF
nginx -c "$run/nginx.conf" </dev/null
for i in $(seq 60); do curl -sf -o /dev/null http://127.0.0.1:8085/mob_app_login.aspx && break; sleep 2; done
if [ "$1" = test ]; then
  MAILDIR=$run/mail dotnet test tests -nologo
else
  echo "Open http://127.0.0.1:8085/ and sign in as ana, password demo"
fi
