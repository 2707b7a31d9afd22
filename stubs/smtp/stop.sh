#!/bin/sh
# Stand-in for the mail server (not available here): stops the SMTP stand-in started by start.sh.
# The kept mail (/tmp/smtp-standin/*.eml) stays.
PIDFILE=/tmp/smtp-standin.pid
if [ -f "$PIDFILE" ]; then
    PID=$(cat "$PIDFILE")
    if kill -0 "$PID" 2>/dev/null; then
        kill "$PID"
        for i in $(seq 1 20); do kill -0 "$PID" 2>/dev/null || break; sleep 0.2; done
    fi
    rm -f "$PIDFILE"
fi
