#!/bin/sh
# Stand-in for the Azure Files service (not available here): stops the server started by start.sh.
# The stored files (/tmp/azurefiles-standin/) and the trusted local CA stay.
PIDFILE=/tmp/azurefiles-standin.pid
if [ -f "$PIDFILE" ]; then
    PID=$(cat "$PIDFILE")
    if kill -0 "$PID" 2>/dev/null; then
        kill "$PID"
        for i in $(seq 1 20); do kill -0 "$PID" 2>/dev/null || break; sleep 0.2; done
    fi
    rm -f "$PIDFILE"
fi
