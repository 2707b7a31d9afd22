#!/bin/sh
# Stand-in for the mail server (not available here): starts smtp_server.py in the background
# (setsid, so it outlives the shell that started it) on 127.0.0.1:${SMTP_PORT:-2525}, the port the
# base data's mail settings name (db/data.sql C15_UNYO PORT, db/MiteRioWR/data.sql
# App_WR01_UNYO_K MAIL_PORT), with STARTTLS and implicit TLS, accepting the account
# ${SMTP_USER:-miterio@localhost} / ${SMTP_PASS:-smtp-standin} (App_WR01_UNYO_K's). Every message
# received is kept as an .eml file in ${SMTP_DIR:-/tmp/smtp-standin}. Its certificate (for 127.0.0.1,
# the settings' SMTP_SERVER) is signed by a local CA kept in /tmp/smtp-standin-tls;
# this script makes the machine and Mono trust that CA (update-ca-certificates, then Mono's
# cert-sync), so clients that accept only an error-free certificate connect too.
# Returns when the port answers.
# Usage: stubs/smtp/start.sh [port]      stop with stubs/smtp/stop.sh
# Log: ${SMTP_LOG:-/tmp/smtp-standin.log}; pid: /tmp/smtp-standin.pid
set -e
HERE=$(cd "$(dirname "$0")" && pwd)
PORT=${1:-${SMTP_PORT:-2525}}
LOG=${SMTP_LOG:-/tmp/smtp-standin.log}
PIDFILE=/tmp/smtp-standin.pid
CERTDIR=/tmp/smtp-standin-tls

if [ -f "$PIDFILE" ] && kill -0 "$(cat "$PIDFILE")" 2>/dev/null; then
    echo "SMTP stand-in already running (pid $(cat "$PIDFILE"))"
    exit 0
fi

setsid /usr/bin/python3 -B "$HERE/smtp_server.py" --port "$PORT" \
    --user "${SMTP_USER:-miterio@localhost}" --password "${SMTP_PASS:-smtp-standin}" \
    --dir "${SMTP_DIR:-/tmp/smtp-standin}" --certdir "$CERTDIR" </dev/null >>"$LOG" 2>&1 &
echo $! > "$PIDFILE"
for i in $(seq 1 100); do
    if /usr/bin/python3 -c "import socket,sys; socket.create_connection(('127.0.0.1',int(sys.argv[1])),1).close()" "$PORT" 2>/dev/null; then
        # trust the local CA (made by the server at its first start, kept in $CERTDIR)
        if ! cmp -s "$CERTDIR/ca.crt" /usr/local/share/ca-certificates/miterio-smtp-standin.crt; then
            mkdir -p /usr/local/share/ca-certificates
            cp "$CERTDIR/ca.crt" /usr/local/share/ca-certificates/miterio-smtp-standin.crt
            update-ca-certificates >/dev/null 2>&1
            cert-sync --quiet /etc/ssl/certs/ca-certificates.crt >/dev/null 2>&1 || true
        fi
        echo "SMTP stand-in listening on 127.0.0.1:$PORT (pid $(cat "$PIDFILE"), log $LOG)"
        exit 0
    fi
    if ! kill -0 "$(cat "$PIDFILE")" 2>/dev/null; then
        echo "SMTP stand-in failed to start, see $LOG" >&2
        tail -20 "$LOG" >&2
        rm -f "$PIDFILE"
        exit 1
    fi
    sleep 0.2
done
echo "SMTP stand-in did not answer on port $PORT, see $LOG" >&2
exit 1
