#!/bin/sh
# Makes the mailboxes and (re)starts dovecot on 127.0.0.1 port 1110 (run as root):
# alice, password secret, with two messages; bob, password secret, with none.
W=/tmp/popalert-pop3
CONF="$(cd "$(dirname "$0")" && pwd)/dovecot.conf"
dovecot -c "$CONF" stop 2>/dev/null && sleep 1
rm -rf $W && mkdir -p $W/run $W/state $W/mail/alice/new $W/mail/bob/new || exit 1
printf 'alice:{PLAIN}secret\nbob:{PLAIN}secret\n' > $W/users
for n in 1 2; do
    printf 'From: bob@localhost\r\nTo: alice@localhost\r\nSubject: Message %s\r\n\r\nHello.\r\n' $n > $W/mail/alice/new/$n.localhost
done
chown -R dovecot:dovecot $W/mail
dovecot -c "$CONF"
