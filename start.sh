#!/usr/bin/env bash
# Builds both services, puts the stand-in for Smart's connector into each bin/ and serves them
# on 127.0.0.1 with Mono's FastCGI server behind nginx. Ctrl-C stops what this script started.
set -eu
NFSE_PORT=${NFSE_PORT:-8081}
SINTESE_PORT=${SINTESE_PORT:-8082}
FASTCGI_PORT=${FASTCGI_PORT:-9000}
top=$(cd "$(dirname "$0")" && pwd)
nfse=$top/001_WsNFSe/src
sintese=$top/002_WsSintese/src

for p in stubs/smart11/smart11.vbproj 001_WsNFSe/src/WsNFSe.vbproj; do
  dotnet build -nologo -v q "$top/$p"
done
cp "$top/stubs/smart11/bin/Debug/net48/smart11.dll" "$nfse/bin/"
cp "$top/stubs/smart11/bin/Debug/net48/smart11.dll" "$sintese/bin/"

run=$(mktemp -d)
server() { # $1 port, $2 web application root
  echo "server { listen 127.0.0.1:$1; root $2; location / {
    fastcgi_pass 127.0.0.1:$FASTCGI_PORT; include /etc/nginx/fastcgi_params;
    fastcgi_param PATH_INFO \"\"; fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name; } }"
}
cat > "$run/nginx.conf" <<CONF
daemon off; pid $run/nginx.pid; error_log $run/error.log;
events {}
http {
  access_log off; client_body_temp_path $run; fastcgi_temp_path $run;
  proxy_temp_path $run; uwsgi_temp_path $run; scgi_temp_path $run;
  $(server "$NFSE_PORT" "$nfse")
  $(server "$SINTESE_PORT" "$sintese")
}
CONF

pids=()
trap 'kill "${pids[@]}" 2>/dev/null; rm -rf "$run"' EXIT
trap 'exit 0' INT TERM
fastcgi-mono-server4 --applications="*:$NFSE_PORT:/:$nfse,*:$SINTESE_PORT:/:$sintese" \
  --socket="tcp:127.0.0.1:$FASTCGI_PORT" &
pids+=($!)
nginx -c "$run/nginx.conf" &
pids+=($!)
echo "WsNFSe:    http://127.0.0.1:$NFSE_PORT/SvcNFSe.asmx"
echo "WsSintese: http://127.0.0.1:$SINTESE_PORT/Sintese.asmx"
wait
