#!/bin/sh
# Stand-in for SQL Server (not available here): stops the TDS stand-in started by start.sh,
# and the PostgreSQL cluster too when start.sh was the one that started it.
PIDFILE=/tmp/sqlserver-standin.pid
STATE=/tmp/sqlserver-standin.pg-started
if [ -f "$PIDFILE" ]; then
    PID=$(cat "$PIDFILE")
    if kill -0 "$PID" 2>/dev/null; then
        kill "$PID"
        for i in $(seq 1 20); do kill -0 "$PID" 2>/dev/null || break; sleep 0.2; done
    fi
    rm -f "$PIDFILE"
fi
if [ -f "$STATE" ]; then
    set -- $(cat "$STATE")
    pg_ctlcluster "$1" "$2" stop || true
    rm -f "$STATE"
fi
