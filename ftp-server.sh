#!/usr/bin/env bash
# Starts Debian's vsftpd on 127.0.0.1, port 21, for posting by "other FTP" (needs root).
# Options: FTP host name 127.0.0.1, user name recordsftp, password recordsftp, website
# image folder images. Posted files land in /home/recordsftp/images. A later run stops only the
# server that this script started (its process id is kept in /tmp/recordsassist-vsftpd.pid).
set -e
pidfile=/tmp/recordsassist-vsftpd.pid
id recordsftp >/dev/null 2>&1 || useradd -m -s /bin/bash recordsftp
echo recordsftp:recordsftp | chpasswd
mkdir -p /home/recordsftp/images /var/run/vsftpd/empty
chown recordsftp: /home/recordsftp/images
cat > /tmp/recordsassist-vsftpd.conf <<EOF
listen=YES
listen_address=127.0.0.1
anonymous_enable=NO
local_enable=YES
write_enable=YES
local_umask=022
chroot_local_user=YES
allow_writeable_chroot=YES
seccomp_sandbox=NO
secure_chroot_dir=/var/run/vsftpd/empty
pam_service_name=vsftpd
EOF
if [ -f "$pidfile" ] && grep -qs recordsassist-vsftpd.conf "/proc/$(cat "$pidfile")/cmdline"; then
    kill "$(cat "$pidfile")"
    sleep 0.5
fi
vsftpd /tmp/recordsassist-vsftpd.conf >/dev/null 2>&1 &
echo $! > "$pidfile"
