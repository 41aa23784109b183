#!/bin/sh
# Mail host for ALNOZA: the e-mail job (FrmVehicleTrans) sends through smtp.gmail.com:587 with STARTTLS. On this
# machine that name is pointed at 127.0.0.1 (an /etc/hosts line), where the mail server stand-in (stubs/MailServer)
# listens. Makes the stand-in's certificate for smtp.gmail.com (self-signed, in /etc/alnoza-smtp: smtp.crt and
# smtp.pfx, which the stand-in loads) and adds it to the machine's CA store (update-ca-certificates, whose hook
# hands it on to Mono's store), so the program's SmtpClient accepts it as it stands.
# Run as root; safe to run again; quiet.
set -e

grep -qE '^127\.0\.0\.1[[:space:]]+smtp\.gmail\.com([[:space:]]|$)' /etc/hosts || echo '127.0.0.1 smtp.gmail.com' >> /etc/hosts

dir=/etc/alnoza-smtp
if [ ! -f "$dir/smtp.pfx" ]; then
    mkdir -p "$dir"
    openssl req -x509 -newkey rsa:2048 -nodes -days 3650 -subj /CN=smtp.gmail.com \
        -addext subjectAltName=DNS:smtp.gmail.com -keyout "$dir/smtp.key" -out "$dir/smtp.crt" 2>/dev/null
    # Mono reads PKCS#12 made with SHA1/3DES (not OpenSSL 3's default AES); no password.
    openssl pkcs12 -export -passout pass: -keypbe PBE-SHA1-3DES -certpbe PBE-SHA1-3DES -macalg sha1 \
        -inkey "$dir/smtp.key" -in "$dir/smtp.crt" -out "$dir/smtp.pfx"
    chmod 600 "$dir/smtp.key"
fi
if ! cmp -s "$dir/smtp.crt" /usr/local/share/ca-certificates/alnoza-smtp.crt; then
    mkdir -p /usr/local/share/ca-certificates
    cp "$dir/smtp.crt" /usr/local/share/ca-certificates/alnoza-smtp.crt
    update-ca-certificates >/dev/null 2>&1
    # without Debian's ca-certificates-mono hook, Mono's store is synced here
    [ -x /etc/ca-certificates/update.d/mono-keystore ] || cert-sync --quiet /etc/ssl/certs/ca-certificates.crt >/dev/null 2>&1 || true
fi
