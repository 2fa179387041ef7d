#!/bin/bash
# Stops what servir.sh started for the given work folder, and waits until it has stopped.
trabalho=$1
parar() {
    local pid=$1
    kill "$pid" 2>/dev/null || return 0
    for i in $(seq 1 50); do kill -0 "$pid" 2>/dev/null || return 0; sleep 0.1; done
    kill -9 "$pid" 2>/dev/null
}
[ -f "$trabalho/nginx/nginx.pid" ] && parar "$(cat "$trabalho/nginx/nginx.pid")"
for s in fastcgi smtp; do
    [ -f "$trabalho/$s.pid" ] && parar "$(cat "$trabalho/$s.pid")" && rm -f "$trabalho/$s.pid"
done
exit 0
