#!/bin/sh
# Stand-in for the Azure Files service (no cloud storage here): starts azurefiles_server.py in the
# background (setsid, so it outlives the shell that started it) on 127.0.0.1:${AZF_PORT:-443} for the
# storage account of the base data's WebReport settings (db/MiteRioWR/data.sql App_WR01_UNYO
# ST_USER / ST_KEY), points <account>.file.core.windows.net at this machine (/etc/hosts) and makes
# the machine and Mono trust the local CA that signs its certificate (update-ca-certificates, then
# Mono's cert-sync). Files go to ${AZF_DIR:-/tmp/azurefiles-standin}/<share>/...
# Returns when the port answers.
# Usage: stubs/azurefiles/start.sh      stop with stubs/azurefiles/stop.sh
# Log: ${AZF_LOG:-/tmp/azurefiles-standin.log}; pid: /tmp/azurefiles-standin.pid
set -e
HERE=$(cd "$(dirname "$0")" && pwd)
REPO=$(cd "$HERE/../.." && pwd)
PORT=${AZF_PORT:-443}
LOG=${AZF_LOG:-/tmp/azurefiles-standin.log}
PIDFILE=/tmp/azurefiles-standin.pid
CERTDIR=/tmp/azurefiles-standin-tls

if [ -f "$PIDFILE" ] && kill -0 "$(cat "$PIDFILE")" 2>/dev/null; then
    echo "Azure Files stand-in already running (pid $(cat "$PIDFILE"))"
    exit 0
fi

# the storage account and key of the WebReport settings
set -- $(/usr/bin/python3 -c "
import re,sys
t=open(sys.argv[1],encoding='utf-8').read()
m=re.search(r\"INSERT INTO App_WR01_UNYO \(UNYO_ID, ST_USER, ST_KEY\) VALUES \('[^']*', N?'([^']*)', N?'([^']*)'\)\",t)
print(m.group(1), m.group(2))" "$REPO/db/MiteRioWR/data.sql")
ACCOUNT=$1; KEY=$2
if [ -z "$KEY" ]; then
    echo "Azure Files stand-in: no App_WR01_UNYO row (ST_USER, ST_KEY) in db/MiteRioWR/data.sql" >&2
    exit 1
fi
HOST=$ACCOUNT.file.core.windows.net
grep -q "[[:space:]]$HOST\$" /etc/hosts 2>/dev/null || echo "127.0.0.1 $HOST" >> /etc/hosts

setsid /usr/bin/python3 -B "$HERE/azurefiles_server.py" --account "$ACCOUNT" --key "$KEY" --port "$PORT" \
    --dir "${AZF_DIR:-/tmp/azurefiles-standin}" --certdir "$CERTDIR" </dev/null >>"$LOG" 2>&1 &
echo $! > "$PIDFILE"
for i in $(seq 1 100); do
    if /usr/bin/python3 -c "import socket,sys; socket.create_connection(('127.0.0.1',int(sys.argv[1])),1).close()" "$PORT" 2>/dev/null; then
        break
    fi
    if ! kill -0 "$(cat "$PIDFILE")" 2>/dev/null; then
        echo "Azure Files stand-in failed to start, see $LOG" >&2
        tail -20 "$LOG" >&2
        rm -f "$PIDFILE"
        exit 1
    fi
    sleep 0.2
done

# trust the local CA (made by the server at its first start, kept in $CERTDIR)
if ! cmp -s "$CERTDIR/ca.crt" /usr/local/share/ca-certificates/miterio-azurefiles-standin.crt; then
    mkdir -p /usr/local/share/ca-certificates
    cp "$CERTDIR/ca.crt" /usr/local/share/ca-certificates/miterio-azurefiles-standin.crt
    update-ca-certificates >/dev/null 2>&1
    cert-sync --quiet /etc/ssl/certs/ca-certificates.crt >/dev/null 2>&1 || true
fi

if /usr/bin/python3 -c "import socket,sys; socket.create_connection(('127.0.0.1',int(sys.argv[1])),1).close()" "$PORT" 2>/dev/null; then
    echo "Azure Files stand-in for $HOST listening on 127.0.0.1:$PORT (pid $(cat "$PIDFILE"), log $LOG)"
    exit 0
fi
echo "Azure Files stand-in did not answer on port $PORT, see $LOG" >&2
exit 1
