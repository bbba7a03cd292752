#!/bin/bash
# Stops the local IMAP test server started by start.sh (quietly OK if it is not running).
T=${IMAPTEST_DIR:-/tmp/imaptest}
CONF=$T/dovecot.conf
PIDF=$T/run/master.pid
[ -f "$CONF" ] || exit 0
if [ -f "$PIDF" ] && kill -0 "$(cat "$PIDF")" 2>/dev/null; then
  doveadm -c "$CONF" stop >/dev/null 2>&1 || true
  for _ in $(seq 50); do
    kill -0 "$(cat "$PIDF" 2>/dev/null)" 2>/dev/null || break
    sleep 0.2
  done
fi
exit 0
