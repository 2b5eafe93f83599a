#!/bin/bash
# Stand-in for Microsoft SQL Server (a TDS listener in front of MariaDB): starts the private MariaDB,
# loads the database from db/*.sql and starts the listener. Calling it again reloads the database and
# restarts the listener. Env: TELMETIA_DB_DIR (/tmp/telmetia-db), TELMETIA_DB_PORT (14330),
# TELMETIA_DB_NAME (telmetia), TELMETIA_DB_FILES (db/*.sql). The listener must be built before.
set -e
HERE="$(cd "$(dirname "$0")" && pwd)"
DIR="${TELMETIA_DB_DIR:-/tmp/telmetia-db}"
PORT="${TELMETIA_DB_PORT:-14330}"
DB="${TELMETIA_DB_NAME:-telmetia}"
SOCK="$DIR/mysqld.sock"
EXE="$HERE/bin/Debug/net48/SqlServer.exe"
mkdir -p "$DIR"
[ -f "$EXE" ] || { echo "start.sh: $EXE is not built" >&2; exit 1; }

# MariaDB: start it unless it already answers.
if ! mariadb-admin --no-defaults --socket="$SOCK" -uroot ping >/dev/null 2>&1; then
  if [ ! -d "$DIR/data/mysql" ]; then
    mariadb-install-db --no-defaults --user=root --datadir="$DIR/data" --auth-root-authentication-method=socket \
      --lower-case-table-names=1 >"$DIR/install.log" 2>&1 || { cat "$DIR/install.log" >&2; exit 1; }
  fi
  setsid mariadbd --no-defaults --user=root --datadir="$DIR/data" --socket="$SOCK" --skip-networking \
    --lower-case-table-names=1 --character-set-server=utf8mb4 --collation-server=utf8mb4_general_ci \
    --pid-file="$DIR/mysqld.pid" --log-error="$DIR/mysqld.log" </dev/null >/dev/null 2>&1 &
  for i in $(seq 1 120); do
    mariadb-admin --no-defaults --socket="$SOCK" -uroot ping >/dev/null 2>&1 && break
    sleep 0.5
  done
  mariadb-admin --no-defaults --socket="$SOCK" -uroot ping >/dev/null || { tail -20 "$DIR/mysqld.log" >&2; exit 1; }
fi

# Stop a listener left from an earlier call before the database is dropped.
PIDFILE="$DIR/listener-$PORT.pid"
if [ -f "$PIDFILE" ]; then
  OLD="$(cat "$PIDFILE")"
  kill "$OLD" 2>/dev/null || true
  for i in $(seq 1 40); do kill -0 "$OLD" 2>/dev/null || break; sleep 0.25; done
  rm -f "$PIDFILE"
fi
if (exec 3<>"/dev/tcp/127.0.0.1/$PORT") 2>/dev/null; then
  echo "start.sh: port $PORT is already in use by another program" >&2; exit 1
fi

# The database, made anew from the files in name order.
SQL="mariadb --no-defaults --default-character-set=utf8mb4 --socket=$SOCK -uroot"
$SQL -e "DROP DATABASE IF EXISTS \`$DB\`; CREATE DATABASE \`$DB\` CHARACTER SET utf8mb4 COLLATE utf8mb4_general_ci;"
for f in ${TELMETIA_DB_FILES:-$HERE/db/*.sql}; do
  [ -f "$f" ] || continue
  $SQL "$DB" < "$f" || { echo "start.sh: loading $f failed" >&2; exit 1; }
done

# The listener, in the background; wait until its port answers.
setsid mono "$EXE" "$PORT" "Server=$SOCK;Protocol=Unix;User ID=root" </dev/null >"$DIR/listener-$PORT.log" 2>&1 &
echo $! > "$PIDFILE"
for i in $(seq 1 60); do
  (exec 3<>"/dev/tcp/127.0.0.1/$PORT") 2>/dev/null && { echo "SQL Server stand-in on 127.0.0.1:$PORT (database $DB)"; exit 0; }
  kill -0 "$(cat "$PIDFILE")" 2>/dev/null || break
  sleep 0.5
done
echo "start.sh: the listener did not start; see $DIR/listener-$PORT.log" >&2
tail -20 "$DIR/listener-$PORT.log" >&2
exit 1
