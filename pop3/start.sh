#!/bin/sh
# Makes the mailboxes and (re)starts dovecot on 127.0.0.1 port 1110 (run as root):
# alice, password secret, with two messages; bob, password secret, with none. Its TLS
# certificate for localhost (also as cert.pfx, for the tests) is made once in $T and added
# to this machine's trusted certificates (update-ca-certificates, which Mono's store follows).
W=/tmp/popalert-pop3
T=/tmp/popalert-pop3-tls
CONF="$(cd "$(dirname "$0")" && pwd)/dovecot.conf"
dovecot -c "$CONF" stop 2>/dev/null && sleep 1
rm -rf $W && mkdir -p $W/run $W/state $W/mail/alice/new $W/mail/bob/new || exit 1
printf 'alice:{PLAIN}secret\nbob:{PLAIN}secret\n' > $W/users
for n in 1 2; do
    printf 'From: bob@localhost\r\nTo: alice@localhost\r\nSubject: Message %s\r\n\r\nHello.\r\n' $n > $W/mail/alice/new/$n.localhost
done
chown -R dovecot:dovecot $W/mail
if [ ! -f $T/cert.pfx ]; then
    mkdir -p $T && openssl req -x509 -newkey rsa:2048 -nodes -days 3650 -keyout $T/key.pem -out $T/cert.pem \
        -subj "/O=PopAlert test $(date +%s)/CN=localhost" -addext subjectAltName=DNS:localhost 2>/dev/null &&
    openssl pkcs12 -export -in $T/cert.pem -inkey $T/key.pem -out $T/cert.pfx -passout pass: \
        -keypbe PBE-SHA1-3DES -certpbe PBE-SHA1-3DES -macalg sha1 &&
    cp $T/cert.pem /usr/local/share/ca-certificates/popalert-pop3.crt && update-ca-certificates >/dev/null 2>&1 || exit 1
fi
dovecot -c "$CONF"
