#!/usr/bin/env bash
# Builds the site and serves it at http://127.0.0.1:PORT/Admin/ (PORT: the first argument, else
# 8080) until stopped: Mono's ASP.NET in fastcgi-mono-server4 (on PORT + 1000), behind nginx.
# Makes the database from src/App_Data/Travel.sql when there is none.
set -eu
cd "$(dirname "$0")"
port=${1:-8080}
dotnet build src/App.vbproj -nologo -v q
[ -f src/App_Data/Travel.db ] || sqlite3 src/App_Data/Travel.db < src/App_Data/Travel.sql
run=$PWD/.run/$port
mkdir -p "$run/tmp"
cat > "$run/nginx.conf" <<EOF
worker_processes 1;
pid nginx.pid;
error_log error.log;
events { worker_connections 64; }
http {
	access_log access.log;
	client_body_temp_path tmp/body;
	fastcgi_temp_path tmp/fastcgi;
	proxy_temp_path tmp/proxy;
	uwsgi_temp_path tmp/uwsgi;
	scgi_temp_path tmp/scgi;
	server {
		listen 127.0.0.1:$port;
		root $PWD/src;
		location / {
			include /etc/nginx/fastcgi_params;
			fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
			fastcgi_param PATH_INFO "";
			fastcgi_pass 127.0.0.1:$((port + 1000));
		}
	}
}
EOF
# Mono's ASP.NET compiles the VB pages with vbnc: stubs/vbnc stands in for it.
PATH=$PWD/stubs:$PATH fastcgi-mono-server4 /applications=/:"$PWD/src" /socket=tcp:127.0.0.1:$((port + 1000)) &
mono=$!
nginx -p "$run" -c nginx.conf -g 'daemon off;' &
web=$!
trap 'kill $mono $web 2>/dev/null; wait' EXIT
trap 'exit 0' INT TERM
echo "Serving http://127.0.0.1:$port/Admin/Clientlist.aspx and http://127.0.0.1:$port/Admin/CompanyVideosadd.aspx"
wait -n
