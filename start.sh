#!/usr/bin/env bash
# Builds the site into site/ and serves it on 127.0.0.1:$PORT (default 8080): nginx in front of
# Mono's FastCGI server on the next port. Runs until stopped.
set -e
cd "$(dirname "$0")"
PORT=${PORT:-8080}
dotnet build src/App.vbproj -o site/bin
for page in IP/DashboardIP.aspx:ip_dashboardip_aspx IP/IPHome.master:ip_iphome_master Login.aspx:login_aspx; do
  echo "<preserve resultType=\"3\" virtualPath=\"/${page%:*}\" assembly=\"App\" type=\"ASP.${page#*:}\" />" > "site/bin/${page#*:}.compiled"
done
mkdir -p obj
cat > obj/nginx.conf <<CONF
daemon off;
pid nginx.pid;
error_log nginx.log;
events {}
http {
  access_log off;
  server {
    listen 127.0.0.1:$PORT;
    root $PWD/site;
    location / {
      include /etc/nginx/fastcgi_params;
      fastcgi_param PATH_INFO "";
      fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
      fastcgi_pass 127.0.0.1:$((PORT + 1));
    }
  }
}
CONF
trap 'kill $(jobs -p)' EXIT
fastcgi-mono-server4 /applications=/:site /socket=tcp:127.0.0.1:$((PORT + 1)) &
nginx -p obj -c nginx.conf -e nginx.log &
wait
