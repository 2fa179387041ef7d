#!/bin/bash
# Installs the Debian packages the site needs (when missing) and builds it.
set -e
raiz=$(cd "$(dirname "$0")/.." && pwd)
pacotes="mono-fastcgi-server4 nginx-light libmono-sqlite4.0-cil libmono-system-web4.0-cil libgdiplus python3-aiosmtpd curl"
faltam=""
for p in $pacotes; do
    dpkg-query -W -f='${Status}' "$p" 2>/dev/null | grep -q "install ok installed" || faltam="$faltam $p"
done
if [ -n "$faltam" ]; then
    echo "Instalando:$faltam"
    apt-get update -qq
    DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $faltam >/dev/null
fi
export DOTNET_CLI_TELEMETRY_OPTOUT=1 DOTNET_NOLOGO=1
# One build at a time on this checkout.
exec 8>"$raiz/src/obj.lock"
flock 8
dotnet build "$raiz/src/TELBEVIA.vbproj" -nologo -v q
dotnet build "$raiz/stubs/SqlServer/CriarBanco/CriarBanco.vbproj" -nologo -v q -o "$raiz/stubs/SqlServer/CriarBanco/bin/saida"
