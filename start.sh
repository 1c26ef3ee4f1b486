#!/usr/bin/env bash
# Builds the site and serves src/ on http://127.0.0.1:8080 (nginx in front of Mono's FastCGI server)
# until it is stopped. Installs the Debian packages it needs first; `start.sh install` only does that.
set -e
cd "$(dirname "$0")"
missing=$(for p in mono-complete nginx-light mono-fastcgi-server4; do dpkg -s $p >/dev/null 2>&1 || echo $p; done)
if [ -n "$missing" ]; then
  apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $missing
fi
[ "$1" = install ] && exit 0
dotnet build src/App.vbproj
site=$PWD/src
run=$(mktemp -d)
cat > "$run/nginx.conf" <<CONF
daemon off;
pid $run/nginx.pid;
events {}
http {
  access_log off;
  server {
    listen 127.0.0.1:8080;
    location / {
      root $site;
      fastcgi_pass 127.0.0.1:9080;
      include /etc/nginx/fastcgi_params;
      fastcgi_param PATH_INFO "";
      fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
    }
  }
}
CONF
fastcgi-mono-server4 /applications=/:"$site" /socket=tcp:127.0.0.1:9080 &
trap "kill $! 2>/dev/null; rm -rf '$run'" EXIT
nginx -e stderr -p "$run" -c "$run/nginx.conf"
