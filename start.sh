#!/usr/bin/env bash
# Starts the site on 127.0.0.1: the SQL Server stand-in, Mono's FastCGI server and nginx. Ctrl-C stops them.
# Settings (environment): PORT (8080), DB_PORT (14330), SITE_DIR (./site), DB_FILE ($SITE_DIR/App_Data/site.db), MAIL_DIR (mailbox of the mail server on 127.0.0.1:25), NO_BUILD=1 skips the build.
set -e
root=$(cd "$(dirname "$0")" && pwd)
site=$(cd "${SITE_DIR:-$root/site}" && pwd)
port=${PORT:-8080}; dbport=${DB_PORT:-14330}; db=${DB_FILE:-$site/App_Data/site.db}
run=$(mktemp -d)
trap 'kill $(jobs -p) 2>/dev/null; wait; rm -rf "$run"' EXIT
trap 'exit 0' INT TERM
if [ -z "$NO_BUILD" ]; then
  dotnet build "$root/App.vbproj" -nologo -v q
  dotnet build "$root/stubs/sqlserver" -nologo -v q
fi
# folders the pages write to
(cd "$site" && mkdir -p css_document file_document file_editorfile/image file_newsimages/sl file_userimages html mdb_bak user/user_document user_aspx user_css user_js)
sed -i "s|<parrot3>.*</parrot3>|<parrot3>127.0.0.1,$dbport</parrot3>|" "$site/webconfig"
sed -i "s|http://127.0.0.1:[0-9]*/update/|http://127.0.0.1:$port/update/|g" "$site/web_xml/web_config.xml" "$site/web_xml/web_upload.xml"
dotnet run --no-build --project "$root/stubs/sqlserver" -- "$dbport" "$db" "$site/App_Data/schema.sql" &
for i in $(seq 150); do (exec 3<>"/dev/tcp/127.0.0.1/$dbport") 2>/dev/null && break; sleep 0.2; done
mail=${MAIL_DIR:-$run/mail}; mkdir -p "$mail/tmp" "$mail/new" "$mail/cur"
/usr/bin/python3 -m aiosmtpd -n -l 127.0.0.1:25 -c aiosmtpd.handlers.Mailbox "$mail" 2>/dev/null &
PATH="$root/stubs:$PATH" MONO_IOMAP=all fastcgi-mono-server4 /applications=/:"$site" /socket=unix:"$run/mono.sock" /printlog=false &
cat > "$run/nginx.conf" <<CONF
daemon off; master_process off; pid $run/nginx.pid; error_log $run/error.log;
events { worker_connections 64; }
http {
  include /etc/nginx/mime.types; access_log off; client_max_body_size 20m;
  client_body_temp_path $run; fastcgi_temp_path $run; proxy_temp_path $run; uwsgi_temp_path $run; scgi_temp_path $run;
  server {
    listen 127.0.0.1:$port; root $site; index index.aspx;
    location ~* ^/(webconfig|web_xml/|App_Data/|bin/) { return 404; }
    location ~* \.(aspx|ashx|asmx|axd)\$ {
      include /etc/nginx/fastcgi_params; fastcgi_param PATH_INFO ""; fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
      fastcgi_pass unix:$run/mono.sock; fastcgi_read_timeout 600;
    }
  }
}
CONF
nginx -c "$run/nginx.conf" -p "$run" &
echo "site: http://127.0.0.1:$port/"
wait
