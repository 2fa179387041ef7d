#!/bin/bash
# Builds the site, serves a copy of it on a fresh database (port 18080) and runs the tests against it.
set -e
raiz=$(cd "$(dirname "$0")" && pwd)
# One test run at a time on this machine (its port is fixed).
exec 9>/tmp/telbevia-teste.lock
flock 9
"$raiz/scripts/preparar.sh"
# The mail port is shared: a site started by start.sh is stopped first.
"$raiz/scripts/parar.sh" "$raiz/.servidor"
trabalho=$(mktemp -d /tmp/telbevia-teste.XXXXXX)
site="$trabalho/site"
cp -a "$raiz/src" "$site"
rm -rf "$site/App_Data" "$site/Processos/ImagensA" "$site/Processos/ImagensJ"
cp -a "$raiz/stubs/Servicos" "$trabalho/servicos"
rm -rf "$trabalho/servicos/App_Data"
sed -i 's|127.0.0.1:8080/|127.0.0.1:18080/|g' "$site/Web.config"
mkdir -p "$site/App_Data"
mono "$raiz/stubs/SqlServer/CriarBanco/bin/saida/CriarBanco.exe" "$site/App_Data/SCPE.db" "$raiz/CLSSCPE/sql/schema.sql" "$raiz/CLSSCPE/sql/seed.sql"
trap '"$raiz/scripts/parar.sh" "$trabalho"' EXIT
"$raiz/scripts/servir.sh" "$site" 18080 "$trabalho" "$trabalho/servicos"
export SITE_URL=http://127.0.0.1:18080/ SITE_PASTA="$site" CORREIO="$trabalho/correio" SMS_PASTA="$trabalho/servicos/App_Data/sms"
set +e
dotnet test "$raiz/tests/Testes.vbproj" -nologo "$@" 2>&1 | tee "$trabalho/testes.log"
status=${PIPESTATUS[0]}
sed -n 's/.*Failed: *\([0-9]*\), Passed: *\([0-9]*\),.*/\2 passed, \1 failed/p' "$trabalho/testes.log" | tail -n 1
exit $status
