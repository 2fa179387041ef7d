#!/bin/bash
# Stops what servir.sh started for the given work folder.
trabalho=$1
[ -f "$trabalho/nginx/nginx.pid" ] && kill "$(cat "$trabalho/nginx/nginx.pid")" 2>/dev/null
for s in fastcgi smtp; do
    [ -f "$trabalho/$s.pid" ] && kill "$(cat "$trabalho/$s.pid")" 2>/dev/null && rm -f "$trabalho/$s.pid"
done
exit 0
