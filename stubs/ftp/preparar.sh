#!/usr/bin/env bash
# Stand-in for the download server of FormActualizaciones (ftp://descargas.example): Debian's
# vsftpd on this machine, with the account the program logs in with and the two files it
# downloads; the name descargas.example is pointed at 127.0.0.1 in /etc/hosts. Needs root.
set -euo pipefail
usuario='descargas@descargas.example'
carpeta=/srv/descargas
id "$usuario" >/dev/null 2>&1 || useradd --badname -M -d "$carpeta" -s /bin/bash "$usuario"
echo "$usuario:FTP_PASSWORD" | chpasswd
mkdir -p "$carpeta"
# The files are stand-ins too: small files with the names the program asks for.
for archivo in DortaVo-Bratemex.exe ZuwerfenBratemex.exe; do
  [ -f "$carpeta/$archivo" ] || echo "$archivo: archivo de prueba del servidor de descargas" > "$carpeta/$archivo"
done
chown -R "$usuario" "$carpeta"
grep -q 'descargas.example' /etc/hosts || echo '127.0.0.1 descargas.example' >> /etc/hosts
cat > /etc/vsftpd-descargas.conf <<'CONF'
listen=YES
listen_address=127.0.0.1
anonymous_enable=NO
local_enable=YES
write_enable=NO
pam_service_name=vsftpd
secure_chroot_dir=/var/run/vsftpd/empty
CONF
mkdir -p /var/run/vsftpd/empty
pgrep -f vsftpd-descargas.conf >/dev/null || (vsftpd /etc/vsftpd-descargas.conf &)
sleep 1
