#!/usr/bin/env bash
# Stand-in for SQL Server: sets up PostgreSQL as the server "localhost" with the database msdb
# (schema dbo, tables from msdb.sql) and the login dtsprofiler / dtsprofiler.
# Installs PostgreSQL when missing and starts it; run as root. Running it again is quick and harmless.
set -e
cd "$(dirname "$0")"

if ! ls /usr/lib/postgresql/*/bin/postgres >/dev/null 2>&1; then
  apt-get update -q
  DEBIAN_FRONTEND=noninteractive apt-get install -y -q postgresql
fi

if ! pg_isready -q -h localhost; then
  service postgresql start || for c in /etc/postgresql/*/*; do
    pg_ctlcluster "$(basename "$(dirname "$c")")" "$(basename "$c")" start
  done
  for i in $(seq 30); do pg_isready -q -h localhost && break; sleep 1; done
fi

as_postgres() { (cd / && runuser -u postgres -- psql -v ON_ERROR_STOP=1 -qtAc "$1"); }
[ "$(as_postgres "SELECT 1 FROM pg_roles WHERE rolname = 'dtsprofiler'")" = 1 ] ||
  as_postgres "CREATE ROLE dtsprofiler LOGIN PASSWORD 'dtsprofiler'"
[ "$(as_postgres "SELECT 1 FROM pg_database WHERE datname = 'msdb'")" = 1 ] ||
  as_postgres "CREATE DATABASE msdb OWNER dtsprofiler"

PGPASSWORD=dtsprofiler psql -h localhost -U dtsprofiler -d msdb -v ON_ERROR_STOP=1 -q -f msdb.sql
