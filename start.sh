#!/bin/sh
# Builds the site into $SITE/bin and serves it on 127.0.0.1:$PORT: nginx in front, Mono's ASP.NET
# behind it through FastCGI on $PORT+1.
set -e
cd "$(dirname "$0")"
SITE=$(realpath "${SITE:-src}")
PORT=${PORT:-8080}
dotnet build src/App.vbproj -o "$SITE/bin"
dotnet build stubs/Stubs.vbproj -o "$SITE/bin"
CONF=$(mktemp -d)
cat > "$CONF/nginx.conf" <<END
daemon off;
pid $CONF/nginx.pid;
error_log $CONF/error.log;
events {}
http {
    access_log off;
    server {
        listen 127.0.0.1:$PORT;
        location / {
            include /etc/nginx/fastcgi.conf;
            fastcgi_pass 127.0.0.1:$((PORT + 1));
        }
    }
}
END
fastcgi-mono-server4 --applications=/:"$SITE" --socket=tcp:127.0.0.1:$((PORT + 1)) &
trap "kill $!" EXIT
nginx -p "$CONF" -c nginx.conf
