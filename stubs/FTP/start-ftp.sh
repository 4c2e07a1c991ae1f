#!/bin/bash
# Stand-in for the office's FTP server that dlgFtpSend uploads to: a local vsftpd for tries and tests.
# Listens on 127.0.0.1 port 2121, plain FTP or explicit FTPS (AUTH TLS, self-signed certificate),
# passive data ports 40000-40100.
#   user: spicsftp   password: spicsftp   folder: /srv/spics-ftp (the user's FTP root "/")
# SPICSC.ini: [FTP] FTP_IP=127.0.0.1, FTP_PORT=2121, FTP_Path=/ (FTP_User/FTP_Pwd as Password_Func keeps them).
# Run as root; installs vsftpd and openssl with apt-get when missing. Settings, certificate and log
# are in $SPICS_FTP_STATE (default /tmp/spics-ftp). Stop it: kill "$(cat /tmp/spics-ftp/vsftpd.pid)".
set -e
PORT=${SPICS_FTP_PORT:-2121}
ROOT=${SPICS_FTP_DIR:-/srv/spics-ftp}
STATE=${SPICS_FTP_STATE:-/tmp/spics-ftp}
FTPUSER=spicsftp
FTPPASS=spicsftp

if (exec 3<>/dev/tcp/127.0.0.1/$PORT) 2>/dev/null; then
  echo "FTP server already listening on 127.0.0.1:$PORT"; exit 0
fi
if ! command -v vsftpd >/dev/null || ! command -v openssl >/dev/null; then
  export DEBIAN_FRONTEND=noninteractive
  apt-get install -y -q vsftpd openssl >/dev/null || { apt-get update -q >/dev/null; apt-get install -y -q vsftpd openssl >/dev/null; }
fi
VSFTPD=$(command -v vsftpd || echo /usr/sbin/vsftpd)

mkdir -p "$STATE" "$ROOT" /var/run/vsftpd/empty
if ! id "$FTPUSER" >/dev/null 2>&1; then
  useradd -d "$ROOT" -s /bin/sh "$FTPUSER"
fi
echo "$FTPUSER:$FTPPASS" | chpasswd
chown "$FTPUSER" "$ROOT"
if [ ! -f "$STATE/cert.pem" ]; then
  openssl req -x509 -newkey rsa:2048 -nodes -days 3650 -subj "/CN=127.0.0.1" \
    -keyout "$STATE/key.pem" -out "$STATE/cert.pem" 2>/dev/null
fi
cat > "$STATE/vsftpd.conf" <<CONF
listen=YES
listen_ipv6=NO
listen_address=127.0.0.1
listen_port=$PORT
background=NO
anonymous_enable=NO
local_enable=YES
write_enable=YES
local_umask=022
chroot_local_user=YES
allow_writeable_chroot=YES
local_root=$ROOT
pasv_enable=YES
pasv_address=127.0.0.1
pasv_min_port=40000
pasv_max_port=40100
pam_service_name=vsftpd
secure_chroot_dir=/var/run/vsftpd/empty
seccomp_sandbox=NO
xferlog_enable=YES
vsftpd_log_file=$STATE/vsftpd.log
ssl_enable=YES
allow_anon_ssl=NO
force_local_logins_ssl=NO
force_local_data_ssl=NO
ssl_tlsv1=YES
ssl_sslv2=NO
ssl_sslv3=NO
require_ssl_reuse=NO
# .NET Framework's SslStream (Mono) closes TLS data connections without close_notify
strict_ssl_read_eof=NO
ssl_ciphers=HIGH
rsa_cert_file=$STATE/cert.pem
rsa_private_key_file=$STATE/key.pem
CONF
"$VSFTPD" "$STATE/vsftpd.conf" >>"$STATE/vsftpd.out" 2>&1 &
echo $! > "$STATE/vsftpd.pid"
for i in $(seq 1 50); do
  if (exec 3<>/dev/tcp/127.0.0.1/$PORT) 2>/dev/null; then
    echo "FTP server on 127.0.0.1:$PORT (user $FTPUSER, folder $ROOT)"; exit 0
  fi
  sleep 0.1
done
echo "FTP server did not start; see $STATE/vsftpd.out" >&2; exit 1
