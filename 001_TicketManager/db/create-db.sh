#!/usr/bin/env bash
# Creates TicketManager's database on the local PostgreSQL 15 from scratch (run as root): starts
# the cluster if needed, (re)creates role ticket/ticket and database TicketManager owned by it,
# then loads schema.sql, seed.sql and sample.sql as that role.
set -euo pipefail
here=$(cd "$(dirname "$0")" && pwd)
pg_ctlcluster 15 main status >/dev/null 2>&1 || pg_ctlcluster 15 main start
for i in $(seq 30); do runuser -u postgres -- pg_isready -q && break; sleep 1; done
runuser -u postgres -- psql -q -v ON_ERROR_STOP=1 -d postgres -o /dev/null <<'SQL'
SET client_min_messages = warning;
SELECT pg_terminate_backend(pid) FROM pg_stat_activity WHERE datname = 'TicketManager' AND pid <> pg_backend_pid();
DROP DATABASE IF EXISTS "TicketManager";
DO $$ BEGIN
  IF NOT EXISTS (SELECT 1 FROM pg_roles WHERE rolname = 'ticket') THEN CREATE ROLE ticket; END IF;
END $$;
ALTER ROLE ticket LOGIN CREATEDB PASSWORD 'ticket';
ALTER ROLE ticket SET search_path = dbo, pg_catalog, public;
CREATE DATABASE "TicketManager" OWNER ticket ENCODING 'UTF8' TEMPLATE template0;
SQL
for f in schema.sql seed.sql sample.sql; do
  PGPASSWORD=ticket psql -q -v ON_ERROR_STOP=1 -h localhost -U ticket -d TicketManager -f "$here/$f" >/dev/null
done
