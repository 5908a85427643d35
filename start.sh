#!/usr/bin/env bash
# Builds the site if needed, creates its database from src/App_Data/schema.sql when it is absent, and serves the
# site on 127.0.0.1:$PORT (8080 unless set) through fastcgi-mono-server4 behind nginx, until stopped.
# Settings: PORT, FCGI_PORT (the FastCGI port, PORT + 1 unless set) and SITE (the site folder, src unless set).
set -euo pipefail
here=$(cd "$(dirname "$0")" && pwd)
port=${PORT:-8080}
fcgi_port=${FCGI_PORT:-$((port + 1))}
site=$(cd "${SITE:-$here/src}" && pwd)

app="$here/src/bin/App.dll"
if [ ! -f "$app" ] || [ -n "$(find "$here/src" "$here/stubs" "$here/tools" -path '*/obj' -prune -o -path '*/bin' -prune -o -type f -newer "$app" -print -quit)" ]; then
    dotnet build "$here/src/App.vbproj" -nologo -v quiet
fi

mkdir -p "$site/App_Data"
[ -f "$site/App_Data/passwords.db" ] || sqlite3 "$site/App_Data/passwords.db" < "$here/src/App_Data/schema.sql"

run=$(mktemp -d)
cat > "$run/nginx.conf" <<CONF
daemon off;
pid $run/nginx.pid;
error_log $run/error.log;
events {}
http {
    access_log off;
    client_body_temp_path $run;
    fastcgi_temp_path $run;
    proxy_temp_path $run;
    uwsgi_temp_path $run;
    scgi_temp_path $run;
    server {
        listen 127.0.0.1:$port;
        root $site;
        location / {
            fastcgi_pass 127.0.0.1:$fcgi_port;
            include /etc/nginx/fastcgi_params;
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
            fastcgi_param PATH_INFO "";
        }
    }
}
CONF

trap 'kill $(jobs -p) 2>/dev/null; rm -rf "$run"' EXIT
fastcgi-mono-server4 /applications=/:"$site" /socket=tcp:127.0.0.1:$fcgi_port &
nginx -c "$run/nginx.conf" &
echo "Serving $site at http://127.0.0.1:$port/navigation/passwords.aspx"
wait -n
