#!/usr/bin/env bash
# Starts PostgreSQL and makes the role inovar. Each database named as an argument gets the schema
# and the seed: "--fresh DB" drops and loads it again, a plain "DB" is loaded only when it is empty.
set -euo pipefail
cd "$(dirname "$0")/.."
if ! command -v pg_ctlcluster >/dev/null; then
  apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq postgresql >/dev/null
fi
pg_ctlcluster 15 main start 2>/dev/null || pg_ctlcluster 15 main status >/dev/null
as_pg() { su postgres -c "$1"; }
as_pg "psql -tAc \"select 1 from pg_roles where rolname='inovar'\"" | grep -q 1 ||
  as_pg "psql -qc \"create role inovar login password 'inovar'\""
load() { PGPASSWORD=inovar psql -q -v ON_ERROR_STOP=1 -h localhost -U inovar -d "$1" -f db/schema.sql -f stubs/seed.sql >/dev/null; }
fresh=0
for arg in "$@"; do
  if [ "$arg" = --fresh ]; then fresh=1; continue; fi
  if [ "$fresh" = 1 ]; then as_pg "dropdb --if-exists $arg"; fi
  if ! as_pg "psql -tAc \"select 1 from pg_database where datname='$arg'\"" | grep -q 1; then
    as_pg "createdb -O inovar $arg"
  fi
  if ! PGPASSWORD=inovar psql -h localhost -U inovar -d "$arg" -tAc "select 1 from information_schema.tables where table_name='escola'" | grep -q 1; then
    load "$arg"
  fi
  fresh=0
done
