#!/usr/bin/env bash
# Starts the program as a user does, with the stand-ins of stubs/ it talks to: the collection
# server (127.0.0.1:8086) and AFIP's WSAA and padron (127.0.0.1:8087), as the shipped settings
# file names them; as root, also the download server (vsftpd). Makes the AFIP test certificate
# p12-cyravia.p12 once, and the Desktop folder that Mono's file dialogs need. The forms' fonts come
# from stubs/fuentes/fonts.conf. The stand-ins stop when the program ends.
set -euo pipefail
cd "$(dirname "$0")"
for proyecto in stubs/Recaudacion/ServidorRecaudacion.vbproj stubs/AFIP/ServidorAFIP.vbproj src/SyraRel.vbproj; do
  dotnet build -nologo -v q "$proyecto" >/dev/null
done
[ "$(id -u)" = 0 ] && bash stubs/ftp/preparar.sh
programa=src/bin/Debug/net48
mkdir -p "$HOME/Desktop"
export FONTCONFIG_FILE="$PWD/stubs/fuentes/fonts.conf"
if [ ! -f "$programa/p12-cyravia.p12" ]; then
  (cd "$programa" && openssl req -x509 -newkey rsa:2048 -keyout clave.pem -out certificado.pem -days 365 -nodes \
      -subj '/CN=syrarel/serialNumber=CUIT 20000000001' 2>/dev/null &&
   openssl pkcs12 -export -certpbe PBE-SHA1-3DES -keypbe PBE-SHA1-3DES -macalg sha1 -in certificado.pem \
      -inkey clave.pem -out p12-cyravia.p12 -passout pass:CERT_PASSWORD && rm clave.pem certificado.pem)
fi
(cd stubs/Recaudacion/bin/Debug/net48 && exec mono ServidorRecaudacion.exe 8086) & recaudacion=$!
(cd stubs/AFIP/bin/Debug/net48 && exec mono ServidorAFIP.exe 8087) & afip=$!
trap 'kill $recaudacion $afip 2>/dev/null' EXIT
sleep 2
cd "$programa" && MONO_IOMAP=all LANG=es_AR.UTF-8 mono SyraRel.exe
