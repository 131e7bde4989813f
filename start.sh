#!/usr/bin/env bash
# Builds the site and the SQL Server stand-in, then serves the site on http://127.0.0.1:8080/
# (nginx, fastcgi-mono-server4 and the stand-in) until it is stopped.
# With a command as arguments, it runs that command once the site answers, then stops.
set -eu
cd "$(dirname "$0")"
dotnet build src -nologo -v q
dotnet build stubs -nologo -v q
mkdir -p run
pids=
trap 'kill $pids 2>/dev/null; wait' EXIT
dotnet stubs/bin/Debug/net10.0/SqlServerStandIn.dll src/App_Data/E_science.sql & pids=$!
fastcgi-mono-server4 /applications=/:"$PWD/src/" /socket=tcp:127.0.0.1:9000 & pids="$pids $!"
nginx -p "$PWD/" -c "$PWD/nginx.conf" -e stderr & pids="$pids $!"
for i in $(seq 120); do curl -fso /dev/null http://127.0.0.1:8080/log.aspx && break; sleep 1; done
echo "Serving http://127.0.0.1:8080/ (log.aspx, tlogin.aspx, adminlog.aspx)"
if [ $# -gt 0 ]; then "$@"; else wait; fi
