#!/bin/sh
# Stand-in for SQL Server (not available here): starts the local PostgreSQL (Debian's
# postgresql cluster; created if there is none) when it is down, makes the PostgreSQL role
# "mssql_standin" (password "mssql_standin", superuser, reached over TCP 127.0.0.1:5432 with
# the cluster's default password auth) and starts the TDS stand-in tds_server.py in the
# background on 127.0.0.1:${MSSQL_PORT:-1433}, creating the main database named in
# setup/MainDB.udl (Initial Catalog) from db/, and one database for each folder db/<Name>/,
# first (again when their db/ files have changed, or always with MSSQL_FRESH=1). Returns when the port answers.
# Usage: stubs/sqlserver/start.sh [port]      stop with stubs/sqlserver/stop.sh
# Log: ${MSSQL_LOG:-/tmp/sqlserver-standin.log}; pid: /tmp/sqlserver-standin.pid
set -e
HERE=$(cd "$(dirname "$0")" && pwd)
REPO=$(cd "$HERE/../.." && pwd)
PORT=${1:-${MSSQL_PORT:-1433}}
LOG=${MSSQL_LOG:-/tmp/sqlserver-standin.log}
PIDFILE=/tmp/sqlserver-standin.pid
STATE=/tmp/sqlserver-standin.pg-started

# The licence database's server, named in the code (038/114 CG_AMAZONINFO_SERVER), is pointed at
# this machine, where the stand-in always refuses the licence login.
for h in license-db.example dbserver.example; do
    grep -q "[[:space:]]$h\$" /etc/hosts 2>/dev/null || echo "127.0.0.1 $h" >> /etc/hosts 2>/dev/null || true
done

if [ -f "$PIDFILE" ] && kill -0 "$(cat "$PIDFILE")" 2>/dev/null; then
    echo "SQL Server stand-in already running (pid $(cat "$PIDFILE"))"
    exit 0
fi

# PostgreSQL
if ! pg_lsclusters -h | grep -q .; then
    pg_createcluster "$(ls /usr/lib/postgresql | sort -n | tail -1)" main >/dev/null
fi
set -- $(pg_lsclusters -h | awk '$3 == 5432' | head -1)
PGVER=$1; PGCLUSTER=$2
if [ "$4" != "online" ]; then
    pg_ctlcluster "$PGVER" "$PGCLUSTER" start
    echo "$PGVER $PGCLUSTER" > "$STATE"
fi
for i in $(seq 1 30); do
    su postgres -c "psql -qtAc 'SELECT 1'" >/dev/null 2>&1 && break
    sleep 1
done
if ! su postgres -c "psql -qtAc \"SELECT 1 FROM pg_roles WHERE rolname = 'mssql_standin'\"" | grep -q 1; then
    su postgres -c "psql -qc \"CREATE ROLE mssql_standin LOGIN SUPERUSER PASSWORD 'mssql_standin'\""
fi

# main database name from setup/MainDB.udl (UTF-16)
MAINDB=""
if [ -f "$REPO/setup/MainDB.udl" ]; then
    MAINDB=$(/usr/bin/python3 -c "
import re,sys
t=open(sys.argv[1],'rb').read()
t=t.decode('utf-16') if t[:2] in (b'\xff\xfe',b'\xfe\xff') else t.decode('utf-8','replace')
m=re.search(r'Initial Catalog=([^;\r\n]*)',t,re.I)
print(m.group(1).strip() if m else '')" "$REPO/setup/MainDB.udl")
fi

# the databases with a folder of their own under db/ (e.g. the WebReport one)
OTHERDB=""
if [ -d "$REPO/db" ]; then
    for d in "$REPO"/db/*/; do
        [ -d "$d" ] && OTHERDB="$OTHERDB $(basename "$d")"
    done
fi

cd "$HERE"
nohup /usr/bin/python3 -B "$HERE/tds_server.py" --port "$PORT" --prepare $MAINDB $OTHERDB >>"$LOG" 2>&1 &
echo $! > "$PIDFILE"
for i in $(seq 1 600); do
    if /usr/bin/python3 -c "import socket,sys; socket.create_connection(('127.0.0.1',int(sys.argv[1])),1).close()" "$PORT" 2>/dev/null; then
        echo "SQL Server stand-in listening on 127.0.0.1:$PORT (pid $(cat "$PIDFILE"), log $LOG)"
        exit 0
    fi
    if ! kill -0 "$(cat "$PIDFILE")" 2>/dev/null; then
        echo "SQL Server stand-in failed to start, see $LOG" >&2
        tail -20 "$LOG" >&2
        exit 1
    fi
    sleep 0.5
done
echo "SQL Server stand-in did not answer on port $PORT, see $LOG" >&2
exit 1
