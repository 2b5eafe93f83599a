#!/bin/bash
# Stand-in for Microsoft SQL Server (a TDS listener in front of MariaDB): stops the listener and the private
# MariaDB that start.sh started (same env: TELMETIA_DB_DIR, TELMETIA_DB_PORT).
DIR="${TELMETIA_DB_DIR:-/tmp/telmetia-db}"
PIDFILE="$DIR/listener-${TELMETIA_DB_PORT:-14330}.pid"
[ -f "$PIDFILE" ] && { kill "$(cat "$PIDFILE")" 2>/dev/null; rm -f "$PIDFILE"; }
mariadb-admin --no-defaults --socket="$DIR/mysqld.sock" -uroot shutdown 2>/dev/null
exit 0
