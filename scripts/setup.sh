#!/bin/bash
# 環境準備：必要なパッケージ、PostgreSQL（Oracle の代わり）の起動、LBCNT 表と NVL/DUAL、Xvfb（画面）
set -e
cd "$(dirname "${BASH_SOURCE[0]}")/.."
need=""
for p in mono-complete xvfb xdotool postgresql fonts-ipafont-gothic; do
    dpkg -s $p >/dev/null 2>&1 || need="$need $p"
done
if [ -n "$need" ]; then
    apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $need >/dev/null
fi

# PostgreSQL（このマシンのみ）
B=$(ls -d /usr/lib/postgresql/*/bin | sort -V | tail -1)
D=${LBCNT_PGDATA:-/var/tmp/lbcnt-pgdata}
if [ ! -s $D/PG_VERSION ]; then
    install -d -o postgres -g postgres -m 700 $D
    runuser -u postgres -- $B/initdb -D $D -E UTF8 --locale=C.UTF-8 -A scram-sha-256 --auth-local=peer >/dev/null
fi
# 応答が無い時は、前のマシンから残ったロックを消して起動する
if ! runuser -u postgres -- $B/pg_isready -q -h $D; then
    rm -f $D/postmaster.pid
    runuser -u postgres -- $B/pg_ctl -D $D -w -l $D/log -o "-h localhost -k $D" start >/dev/null
fi
sql() { PGOPTIONS=-cclient_min_messages=warning runuser -u postgres -- psql -h $D -q -v ON_ERROR_STOP=1 "$@"; }
sql -tc "select 1 from pg_roles where rolname='lbcnt'" | grep -q 1 || sql -c "create user lbcnt password 'lbcnt'"
sql -tc "select 1 from pg_database where datname='lbcnt'" | grep -q 1 || sql -c "create database lbcnt owner lbcnt"
sql -d lbcnt -c "set role lbcnt" -f stubs/oracle_compat.sql -f src/LBCNT.sql

# 画面（DISPLAY が無い時は Xvfb :99）
export DISPLAY=${DISPLAY:-:99}
if ! xdotool getdisplaygeometry >/dev/null 2>&1; then
    rm -f /tmp/.X${DISPLAY#:}-lock /tmp/.X11-unix/X${DISPLAY#:}
    Xvfb $DISPLAY -screen 0 1280x1024x24 -nolisten tcp -ac >/dev/null 2>&1 &
    for i in $(seq 50); do xdotool getdisplaygeometry >/dev/null 2>&1 && break; sleep 0.2; done
fi
