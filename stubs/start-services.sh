#!/bin/bash
# Starts on this machine what FenbeNix Pro talks to, in place of the servers it was written for:
#   PostgreSQL 15 (a private cluster) with a fresh database loaded from db/*.sql,
#   stubs/SqlServer/functions.sql and tests/data/sample.sql;
#   the SQL Server stand-in (stubs/SqlServer) in front of it;
#   an SMTP server (Debian's python3-aiosmtpd) that keeps each mail as a file;
#   OpenSSH's sshd with an SFTP user for the electronic documents job.
# Usage: stubs/start-services.sh [stop]     Re-running reloads the database and keeps the rest.
set -e
ROOT=$(cd "$(dirname "$0")/.." && pwd)
RUN=${FNX_RUN:-/tmp/fenbenix-pg}
PGBIN=/usr/lib/postgresql/15/bin
PG_PORT=${FNX_PG_PORT:-54329}
DB=${FNX_DB:-FENBENIX}
SQL_PORT=${FNX_SQL_PORT:-1433}
SMTP_PORT=${FNX_SMTP_PORT:-2525}
SFTP_PORT=${FNX_SFTP_PORT:-2222}
SFTP_USER=${FNX_SFTP_USER:-etrader}
SFTP_PASSWORD=${FNX_SFTP_PASSWORD:-etrader1}
NPGSQL="Host=127.0.0.1;Port=$PG_PORT;Database=$DB;Username=postgres"

as_pg() { if [ "$(id -u)" = 0 ]; then runuser -u postgres -- "$@"; else "$@"; fi; }
psql_db() { as_pg env PGOPTIONS='-c client_min_messages=warning' "$PGBIN/psql" -h "$RUN" -p "$PG_PORT" -U postgres -v ON_ERROR_STOP=1 -q "$@"; }
running() { [ -f "$RUN/$1.pid" ] && kill -0 "$(cat "$RUN/$1.pid")" 2>/dev/null; }
stop_pid() {
    if running "$1"; then
        kill "$(cat "$RUN/$1.pid")"
        for _ in $(seq 50); do running "$1" || break; sleep 0.1; done
    fi
    rm -f "$RUN/$1.pid"
}
wait_port() {
    for _ in $(seq 60); do (echo > "/dev/tcp/127.0.0.1/$1") 2>/dev/null && return 0; sleep 0.5; done
    echo "Nothing answers on port $1; see $RUN/$2.log" >&2; exit 1
}
need_pkg() {
    dpkg -s "$1" > /dev/null 2>&1 && return 0
    { apt-get update -q && DEBIAN_FRONTEND=noninteractive apt-get install -y -q --no-install-recommends "$1"; } >> "$RUN/apt.log" 2>&1
}

if [ "$1" = stop ]; then
    stop_pid sqlserver; stop_pid smtp; stop_pid sshd
    [ -f "$RUN/data/postmaster.pid" ] && as_pg "$PGBIN/pg_ctl" -D "$RUN/data" -m fast stop > /dev/null
    exit 0
fi

mkdir -p "$RUN"
[ "$(id -u)" = 0 ] && chown postgres "$RUN"

# (a) PostgreSQL
if [ ! -f "$RUN/data/PG_VERSION" ]; then
    as_pg "$PGBIN/initdb" -D "$RUN/data" -U postgres --auth=trust -E UTF8 --locale=C.UTF-8 > "$RUN/initdb.log"
fi
if ! as_pg "$PGBIN/pg_ctl" -D "$RUN/data" status > /dev/null 2>&1; then
    as_pg "$PGBIN/pg_ctl" -D "$RUN/data" -l "$RUN/postgres.log" -w \
        -o "-c listen_addresses=127.0.0.1 -c port=$PG_PORT -c unix_socket_directories=$RUN" start > /dev/null
fi

# (b) a fresh database; the stand-in is stopped first so that none of its connections hold it.
stop_pid sqlserver
psql_db -d postgres -c "DROP DATABASE IF EXISTS \"$DB\" WITH (FORCE)" -c "CREATE DATABASE \"$DB\""
for f in "$ROOT"/db/*.sql "$ROOT/stubs/SqlServer/functions.sql" "$ROOT/tests/data/sample.sql"; do
    [ -f "$f" ] && psql_db -d "$DB" -f "$f"
done

# (c) the SQL Server stand-in
EXE="$RUN/sqlserver/SqlServerStandIn.exe"
if [ ! -f "$EXE" ] || [ -n "$(find "$ROOT/stubs/SqlServer" \( -name '*.vb' -o -name '*.vbproj' \) -newer "$EXE")" ]; then
    FNX_BUILD=${FNX_BUILD:-$RUN/build} dotnet build "$ROOT/stubs/SqlServer/SqlServer.vbproj" -c Release -o "$RUN/sqlserver" > "$RUN/sqlserver-build.log" \
        || { echo "Building the SQL Server stand-in failed; see $RUN/sqlserver-build.log" >&2; exit 1; }
fi
# The stand-in's command line: port, then the Npgsql connection string.
nohup mono "$EXE" "$SQL_PORT" "$NPGSQL" > "$RUN/sqlserver.log" 2>&1 &
echo $! > "$RUN/sqlserver.pid"
wait_port "$SQL_PORT" sqlserver

# (d) SMTP: each mail received becomes a file in $RUN/mail/new
if ! running smtp; then
    need_pkg python3-aiosmtpd
    mkdir -p "$RUN/mail/tmp" "$RUN/mail/new" "$RUN/mail/cur"
    nohup /usr/bin/python3 -m aiosmtpd -n -l "127.0.0.1:$SMTP_PORT" -c aiosmtpd.handlers.Mailbox "$RUN/mail" \
        > "$RUN/smtp.log" 2>&1 &
    echo $! > "$RUN/smtp.pid"
    wait_port "$SMTP_PORT" smtp
fi

# (e) SFTP: sshd with its own config and host key; the user uploads into ~/upload
if ! running sshd; then
    need_pkg openssh-server
    mkdir -p "$RUN/ssh" /run/sshd
    [ -f "$RUN/ssh/host_key" ] || ssh-keygen -q -t ed25519 -N '' -f "$RUN/ssh/host_key"
    id "$SFTP_USER" > /dev/null 2>&1 || useradd -m -s /bin/sh "$SFTP_USER"
    echo "$SFTP_USER:$SFTP_PASSWORD" | chpasswd
    HOME_DIR=$(getent passwd "$SFTP_USER" | cut -d: -f6)
    mkdir -p "$HOME_DIR/upload" && chown "$SFTP_USER" "$HOME_DIR/upload"
    cat > "$RUN/ssh/sshd_config" <<EOF
ListenAddress 127.0.0.1
Port $SFTP_PORT
HostKey $RUN/ssh/host_key
PidFile $RUN/sshd.pid
PasswordAuthentication yes
KbdInteractiveAuthentication no
UsePAM no
AllowUsers $SFTP_USER
Subsystem sftp internal-sftp
ForceCommand internal-sftp
EOF
    /usr/sbin/sshd -f "$RUN/ssh/sshd_config" -E "$RUN/sshd.log"
    wait_port "$SFTP_PORT" sshd
fi

echo "PostgreSQL 127.0.0.1:$PG_PORT (socket $RUN), database $DB, user postgres, trust"
echo "SQL Server stand-in 127.0.0.1:$SQL_PORT"
echo "SMTP 127.0.0.1:$SMTP_PORT, mails in $RUN/mail/new"
echo "SFTP 127.0.0.1:$SFTP_PORT, user $SFTP_USER / $SFTP_PASSWORD, folder upload"
