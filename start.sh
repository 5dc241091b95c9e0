#!/bin/bash
# Builds the site and serves it on http://127.0.0.1:8080 until it is stopped.
set -e
cd "$(dirname "$0")"
dotnet build src/App.vbproj
fastcgi-mono-server4 /applications=/:src /socket=tcp:127.0.0.1:9000 &
mono=$!
trap 'kill $mono' EXIT
nginx -p "$PWD" -c nginx.conf -g 'daemon off;'
