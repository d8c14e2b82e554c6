#!/usr/bin/env bash
# Starts the PostgreSQL 15 cluster GarveLin uses (its own folder, trust on 127.0.0.1).
# Usage: scripts/pg.sh [port]   (default 5432; the port is the program's puertoDB setting)
set -e
PORT="${1:-5432}"
DATA="${GARVELIN_PGDATA:-/var/tmp/garvelin-pg-$PORT}"
BIN=/usr/lib/postgresql/15/bin
if [ "$(id -u)" = 0 ]; then AS="su postgres -c"; else AS="bash -c"; fi
if [ ! -f "$DATA/PG_VERSION" ]; then
  mkdir -p "$DATA"; [ "$(id -u)" = 0 ] && chown postgres:postgres "$DATA"
  $AS "$BIN/initdb -D '$DATA' -U postgres --auth=trust -E UTF8 >/dev/null"
fi
if ! $AS "$BIN/pg_ctl -D '$DATA' status" >/dev/null 2>&1; then
  $AS "$BIN/pg_ctl -D '$DATA' -o '-p $PORT -k /tmp -c listen_addresses=127.0.0.1' -l '$DATA/server.log' -w start" >/dev/null
fi
echo "PostgreSQL on 127.0.0.1:$PORT ($DATA)"
