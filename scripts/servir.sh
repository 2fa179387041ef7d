#!/bin/bash
# Serves a copy of the site: aiosmtpd, mono-fastcgi-server4 and nginx on 127.0.0.1, in the background.
# Usage: servir.sh <site folder> <http port> <work folder> [<services folder>]; the work folder gets
# logs, pids and mail; the services folder (default stubs/Servicos) is served as /servicos.
set -e
raiz=$(cd "$(dirname "$0")/.." && pwd)
site=$1; porta=$2; trabalho=$3; servicos=${4:-$raiz/stubs/Servicos}
mkdir -p "$trabalho/nginx" "$trabalho/correio/cur" "$trabalho/correio/new" "$trabalho/correio/tmp" "$site/App_Data" "$site/Processos/ImagensA" "$site/Processos/ImagensJ" "$site/Processos/ImagensC"
porta_fcgi=$((porta + 1))

if ! (exec 3<>/dev/tcp/127.0.0.1/25) 2>/dev/null; then
    nohup /usr/bin/python3 -m aiosmtpd -n -l 127.0.0.1:25 -c aiosmtpd.handlers.Mailbox "$trabalho/correio" \
        >"$trabalho/smtp.log" 2>&1 &
    echo $! >"$trabalho/smtp.pid"
fi

PATH="$raiz/stubs:$PATH" MONO_IOMAP=all DOTNET_CLI_TELEMETRY_OPTOUT=1 DOTNET_NOLOGO=1 \
    nohup fastcgi-mono-server4 /applications=/:"$site/",/servicos:"$servicos/" /socket=tcp:127.0.0.1:$porta_fcgi \
    >"$trabalho/fastcgi.log" 2>&1 &
echo $! >"$trabalho/fastcgi.pid"

cat >"$trabalho/nginx/nginx.conf" <<CONF
worker_processes 1;
error_log $trabalho/nginx/error.log;
pid $trabalho/nginx/nginx.pid;
events { worker_connections 64; }
http {
    access_log off;
    charset utf-8;
    client_max_body_size 20m;
    client_body_buffer_size 32m;
    client_body_temp_path $trabalho/nginx;
    fastcgi_temp_path $trabalho/nginx;
    proxy_temp_path $trabalho/nginx;
    uwsgi_temp_path $trabalho/nginx;
    scgi_temp_path $trabalho/nginx;
    server {
        listen 127.0.0.1:$porta;
        root $site;
        location = / { return 302 /Acesso.aspx; }
        location / {
            include /etc/nginx/fastcgi_params;
            fastcgi_param PATH_INFO "";
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
            fastcgi_pass 127.0.0.1:$porta_fcgi;
        }
    }
}
CONF
nginx -c "$trabalho/nginx/nginx.conf" -p "$trabalho/nginx"

for i in $(seq 1 60); do
    if [ "$(curl -s -o /dev/null -w "%{http_code}" "http://127.0.0.1:$porta/Acesso.aspx")" = 200 ]; then exit 0; fi
    sleep 1
done
echo "O site não respondeu em http://127.0.0.1:$porta/" >&2
exit 1
