#!/bin/bash
# Stand-in database set-up: starts the local PostgreSQL (the stand-in for SQL Server), creates the
# role and the databases the program reaches (main, Guardata, Cancelanet) and loads the stand-in
# schema files stubs/db/*.sql in name order into each of them (00_compat.sql: the objects the given
# T-SQL needs, sysobjects through the citext extension). Safe to run again; --reset drops and
# re-creates the databases.
set -e
cd "$(dirname "$0")"
if ! pg_lsclusters -h 2>/dev/null | grep -q online; then
  pg_ctlcluster "$(pg_lsclusters -h | awk 'NR==1{print $1}')" main start
fi
for i in $(seq 1 30); do pg_isready -q -h 127.0.0.1 && break; sleep 1; done
psql_su() { su postgres -c "psql -v ON_ERROR_STOP=1 -q $*"; }
psql_su "-tc \"select 1 from pg_roles where rolname='recibonet'\"" | grep -q 1 || \
  psql_su "-c \"create role recibonet login superuser password 'recibonet'\""
for db in recibonet recibonet_guardata recibonet_cancelanet; do
  [ "$1" = --reset ] && psql_su "-c \"drop database if exists $db\""
  if ! psql_su "-tc \"select 1 from pg_database where datname='$db'\"" | grep -q 1; then
    psql_su "-c \"create database $db owner recibonet\""
    for f in *.sql; do
      [ -e "$f" ] || continue
      PGPASSWORD=recibonet psql -v ON_ERROR_STOP=1 -q -h 127.0.0.1 -U recibonet -d "$db" -f "$f"
    done
  fi
done
