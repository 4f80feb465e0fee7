#!/usr/bin/env bash
# Builds BrareRa and serves it on 127.0.0.1 with mono-fastcgi-server4 behind nginx, until stopped.
# Usage: bash start.sh [port] [web root]   (defaults: 8080 and src/; FCGI_PORT defaults to port + 1)
set -eu
here=$(cd "$(dirname "$0")" && pwd)
port=${1:-${PORT:-8080}}
root=$(cd "${2:-${WEBROOT:-$here/src}}" && pwd)
fcgi=${FCGI_PORT:-$((port + 1))}

dotnet build "$here/src/BrareRa.vbproj" -nologo -v q -o "$root/bin"

tmp=$(mktemp -d)
chmod 755 "$tmp"
cat > "$tmp/nginx.conf" <<CONF
daemon off;
pid $tmp/nginx.pid;
error_log stderr;
events {}
http {
    access_log off;
    client_body_temp_path $tmp/body;
    fastcgi_temp_path $tmp/fastcgi;
    server {
        listen 127.0.0.1:$port;
        root $root;
        location / {
            include /etc/nginx/fastcgi_params;
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
            fastcgi_param PATH_INFO "";
            fastcgi_index Default.aspx;
            fastcgi_pass 127.0.0.1:$fcgi;
        }
    }
}
CONF

trap 'kill $(jobs -p) 2>/dev/null; rm -rf "$tmp"' EXIT
trap 'exit 0' INT TERM
fastcgi-mono-server4 /applications=/:"$root" /socket=tcp:127.0.0.1:$fcgi &
nginx -c "$tmp/nginx.conf" &
echo "BrareRa on http://127.0.0.1:$port/ (admin login: http://127.0.0.1:$port/xmlAdmin/Default.aspx)"
wait -n
