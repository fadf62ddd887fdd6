#!/usr/bin/env bash
# Builds the site, starts MariaDB with the schema loaded, fastcgi-mono-server4 and nginx: http://127.0.0.1:8080/
# Needs the Debian packages that .ci/run installs.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build src/editor/phone_params/App.vbproj && dotnet build src/editor/licensing/App.vbproj
service mariadb start
if [ -f serve.pid ]; then kill "$(cat serve.pid)" 2>/dev/null || true; fi
mysql -uroot < db/schema.sql
nohup fastcgi-mono-server4 /applications=/:"$PWD/site" /socket=tcp:127.0.0.1:9000 > /tmp/fastcgi-mono.log 2>&1 &
echo $! > serve.pid
cat > /etc/nginx/sites-enabled/default <<CONF
server {
    listen 127.0.0.1:8080;
    root $PWD/site;
    location / {
        include /etc/nginx/fastcgi_params;
        fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
        fastcgi_param PATH_INFO "";
        fastcgi_pass 127.0.0.1:9000;
    }
}
CONF
service nginx restart
