#!/bin/bash
# Builds and starts the site on http://127.0.0.1:8080/ (database created on first start).
set -e
raiz=$(cd "$(dirname "$0")" && pwd)
"$raiz/scripts/preparar.sh"
banco="$raiz/src/App_Data/SCPE.db"
if [ ! -f "$banco" ]; then
    mkdir -p "$raiz/src/App_Data"
    mono "$raiz/stubs/SqlServer/CriarBanco/bin/saida/CriarBanco.exe" "$banco" "$raiz/CLSSCPE/sql/schema.sql" "$raiz/CLSSCPE/sql/seed.sql"
fi
trabalho="$raiz/.servidor"
"$raiz/scripts/parar.sh" "$trabalho"
"$raiz/scripts/servir.sh" "$raiz/src" 8080 "$trabalho"
echo "Site: http://127.0.0.1:8080/Acesso.aspx"
echo "Logins: supervisor / supervisor123 (Supervisor), usuario / usuario123 (Nível 2),"
echo "        cartorio / cartorio123 (cartório), documentos / documentos123 (document control)"
echo "Mail received: $trabalho/correio. Stop with: scripts/parar.sh $trabalho"
