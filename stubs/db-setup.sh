#!/bin/bash
# MT0908 database setup: the PostgreSQL that stands behind the Oracle stand-in (stubs/OracleClient).
# Run as root. Installs Debian's postgresql if missing, starts the cluster, lets role "mate" reach
# database "mate" over local TCP without a password (the program sends the "<ORACLE_PASSWORD>"
# placeholder), creates the role and the database, and loads db/schema.sql as role mate.
# A second run is harmless (the schema drops and rebuilds its tables).
set -euo pipefail

SCHEMA="$(cd "$(dirname "$0")/.." && pwd)/db/schema.sql"

if ! command -v pg_ctlcluster >/dev/null || [ -z "$(pg_lsclusters -h 2>/dev/null)" ]; then
    apt-get update
    DEBIAN_FRONTEND=noninteractive apt-get install -y postgresql
fi

read -r VER CLUSTER _ < <(pg_lsclusters -h | head -n 1)
HBA="/etc/postgresql/$VER/$CLUSTER/pg_hba.conf"

# mate/mate over local TCP: trust, ahead of every other line
if ! grep -q '^host *mate *mate *127.0.0.1/32 *trust' "$HBA"; then
    sed -i '1i host    mate            mate            127.0.0.1/32            trust\nhost    mate            mate            ::1/128                 trust' "$HBA"
fi

if pg_ctlcluster "$VER" "$CLUSTER" status >/dev/null 2>&1; then
    pg_ctlcluster "$VER" "$CLUSTER" reload
else
    pg_ctlcluster "$VER" "$CLUSTER" start
fi

pgsql() { runuser -u postgres -- psql -X -q -v ON_ERROR_STOP=1 "$@"; }

if [ -z "$(pgsql -tAc "SELECT 1 FROM pg_roles WHERE rolname = 'mate'")" ]; then
    pgsql -c "CREATE ROLE mate LOGIN"
fi
if [ -z "$(pgsql -tAc "SELECT 1 FROM pg_database WHERE datname = 'mate'")" ]; then
    pgsql -c "CREATE DATABASE mate OWNER mate ENCODING 'UTF8' TEMPLATE template0"
fi

PGOPTIONS="-c client_min_messages=warning" psql -X -q -v ON_ERROR_STOP=1 -h localhost -U mate -d mate -f "$SCHEMA"
echo "db-setup: database mate ready on PostgreSQL $VER/$CLUSTER"
