#!/bin/bash
# Stand-in services starter for MT0230: PostgreSQL stands in for the Oracle server, the cups-pdf queue for a printer.
# Idempotent; run as root.
set -euo pipefail
here="$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)"

# --- PostgreSQL ---
ver="$(ls /usr/lib/postgresql | sort -n | tail -1)"
pg_ctlcluster "$ver" main status >/dev/null 2>&1 || pg_ctlcluster "$ver" main start
for _ in $(seq 1 30); do pg_isready -q -h localhost && break; sleep 1; done
pg_isready -h localhost
asp() { su postgres -c "psql -XtAq -v ON_ERROR_STOP=1 $*"; }
[ "$(asp "-c \"SELECT 1 FROM pg_roles WHERE rolname='mt0230'\"")" = 1 ] ||
  asp "-c \"CREATE ROLE mt0230 LOGIN PASSWORD 'mt0230'\""
[ "$(asp "-c \"SELECT 1 FROM pg_database WHERE datname='mt0230'\"")" = 1 ] ||
  asp "-c \"CREATE DATABASE mt0230 OWNER mt0230 ENCODING 'UTF8' TEMPLATE template0\""
PGPASSWORD=mt0230 PGCLIENTENCODING=UTF8 psql -X -q -v ON_ERROR_STOP=1 \
  -h localhost -U mt0230 -d mt0230 -f "$here/db/schema.sql"
echo "PostgreSQL $ver: database mt0230 ready"

# --- CUPS + cups-pdf ---
pgrep -x cupsd >/dev/null || cupsd
for _ in $(seq 1 30); do lpstat -r 2>/dev/null | grep -q 'is running' && break; sleep 1; done
lpstat -r
if ! lpstat -p PDF >/dev/null 2>&1; then
  lpadmin -p PDF -E -v cups-pdf:/ -m lsb/usr/cups-pdf/CUPS-PDF_opt.ppd
fi
cupsenable PDF
cupsaccept PDF
lpadmin -d PDF
lpoptions -d PDF >/dev/null
lpstat -d -p PDF
