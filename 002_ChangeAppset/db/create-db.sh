#!/usr/bin/env bash
# Creates ChangeAppset's Melrerex database on the local PostgreSQL from Melrerex.sql, owned by the
# role that TicketManager's create-db.sh makes (ticket/ticket); run that one first.
set -euo pipefail
here=$(cd "$(dirname "$0")" && pwd)
runuser -u postgres -- psql -q -v ON_ERROR_STOP=1 -d postgres -o /dev/null <<'SQL'
SET client_min_messages = warning;
SELECT pg_terminate_backend(pid) FROM pg_stat_activity WHERE datname = 'Melrerex' AND pid <> pg_backend_pid();
DROP DATABASE IF EXISTS "Melrerex";
CREATE DATABASE "Melrerex" OWNER ticket ENCODING 'UTF8' TEMPLATE template0;
SQL
PGPASSWORD=ticket psql -q -v ON_ERROR_STOP=1 -h localhost -U ticket -d Melrerex -f "$here/Melrerex.sql" >/dev/null
