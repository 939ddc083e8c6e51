#!/usr/bin/env bash
# Builds and starts the site on http://127.0.0.1:$SAMM_PORT/ (default 8080): Debian's Mono FastCGI
# server (on 127.0.0.1:$SAMM_FCGI_PORT, default 9000) behind Debian's nginx-light. The sample
# database src/App_Data/samm.db is made from db/ when there is none. Ctrl-C stops both servers.
set -euo pipefail
cd "$(dirname "$0")"
port=${SAMM_PORT:-8080}
fcgi=${SAMM_FCGI_PORT:-9000}
run=$PWD/run
mkdir -p "$run" src/App_Data
dotnet build src/sammmobile.vbproj -nologo -v q
[ -f src/App_Data/samm.db ] || cat db/schema.sql db/datos.sql | sqlite3 src/App_Data/samm.db
cat > "$run/nginx.conf" <<CONF
worker_processes 1;
pid $run/nginx.pid;
error_log $run/nginx-error.log;
events { worker_connections 64; }
http {
    access_log off;
    client_body_temp_path $run/body;
    fastcgi_temp_path $run/fastcgi;
    proxy_temp_path $run/proxy;
    server {
        listen 127.0.0.1:$port;
        root $PWD/src;
        location / {
            include /etc/nginx/fastcgi_params;
            fastcgi_param PATH_INFO "";
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
            fastcgi_pass 127.0.0.1:$fcgi;
        }
    }
}
CONF
trap 'kill $(jobs -p) 2>/dev/null' EXIT
fastcgi-mono-server4 /applications=/:"$PWD/src" /socket=tcp:127.0.0.1:$fcgi &
nginx -c "$run/nginx.conf" -g 'daemon off;' &
echo "samm_mobile: http://127.0.0.1:$port/ingreso.axd?usuario=coordinador"
wait -n
