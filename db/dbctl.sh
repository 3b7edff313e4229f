#!/bin/bash
# PostgreSQL（SQL Server の代わり）の専用クラスタを操作する。
#   dbctl.sh start : クラスタが無ければ作成して起動し、データベースが新しければスキーマとシードを読み込む
#   dbctl.sh stop  : クラスタを停止する
#   dbctl.sh reset : データベースを作り直し、スキーマとシードを読み込み直す
# データフォルダは LABELPRINT_PGDATA（既定 /tmp/labelprint-pgdata）、ポートは LABELPRINT_PGPORT（既定 54329）。127.0.0.1、
# データベース・ユーザー labelprint（パスワードなし）。
set -euo pipefail

HERE="$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)"
PGDATA="${LABELPRINT_PGDATA:-/tmp/labelprint-pgdata}"
PORT="${LABELPRINT_PGPORT:-54329}"
HOST=127.0.0.1
DB=labelprint
BIN="$(ls -d /usr/lib/postgresql/15/bin 2>/dev/null || ls -d /usr/lib/postgresql/*/bin | sort -V | tail -n 1)"

# postgres ユーザーとして実行する（root から呼ばれたとき）
as_postgres() {
    if [ "$(id -u)" = 0 ]; then
        (cd /tmp && runuser -u postgres -- "$@")
    else
        "$@"
    fi
}

psql_as() {   # psql_as ユーザー データベース 引数...
    local user="$1" db="$2"; shift 2
    "$BIN/psql" -X -q -v ON_ERROR_STOP=1 -h "$HOST" -p "$PORT" -U "$user" -d "$db" "$@"
}

is_running() {
    as_postgres "$BIN/pg_ctl" -D "$PGDATA" status >/dev/null 2>&1
}

start_cluster() {
    if [ ! -f "$PGDATA/PG_VERSION" ]; then
        mkdir -p "$PGDATA"
        [ "$(id -u)" = 0 ] && chown postgres: "$PGDATA"
        chmod 700 "$PGDATA"
        as_postgres "$BIN/initdb" -D "$PGDATA" -U postgres --auth=trust -E UTF8 --no-locale >/dev/null
    fi
    if ! is_running; then
        as_postgres "$BIN/pg_ctl" -D "$PGDATA" -l "$PGDATA/server.log" -w -t 60 \
            -o "-h $HOST -p $PORT -k $PGDATA" start >/dev/null
    fi
}

load_all() {
    local f
    for f in "$HERE"/schema/*.sql "$HERE"/seed/*.sql; do
        [ -f "$f" ] || continue
        psql_as "$DB" "$DB" -f "$f" >/dev/null
    done
}

create_db() {
    psql_as postgres postgres -c "CREATE DATABASE $DB OWNER $DB ENCODING 'UTF8' TEMPLATE template0" >/dev/null
    load_all
}

ensure_role() {
    if [ -z "$(psql_as postgres postgres -tA -c "SELECT 1 FROM pg_roles WHERE rolname = '$DB'")" ]; then
        psql_as postgres postgres -c "CREATE ROLE $DB LOGIN" >/dev/null
    fi
}

db_exists() {
    [ -n "$(psql_as postgres postgres -tA -c "SELECT 1 FROM pg_database WHERE datname = '$DB'")" ]
}

case "${1:-}" in
    start)
        start_cluster
        ensure_role
        db_exists || create_db
        ;;
    stop)
        if is_running; then
            as_postgres "$BIN/pg_ctl" -D "$PGDATA" -m fast -w stop >/dev/null
        fi
        ;;
    reset)
        start_cluster
        ensure_role
        psql_as postgres postgres -c "DROP DATABASE IF EXISTS $DB WITH (FORCE)" >/dev/null
        create_db
        ;;
    *)
        echo "usage: $0 start|stop|reset" >&2
        exit 2
        ;;
esac
