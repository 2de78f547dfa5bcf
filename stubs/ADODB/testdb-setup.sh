#!/usr/bin/env bash
# Test database for the ADODB stand-in (stubs/ADODB): a local PostgreSQL reached through unixODBC,
# the MSDASQL/DSN path of the stand-in. Idempotent; run as root, no input needed.
# Gives: role and database "enterprise" (password "enterprise") on 127.0.0.1:5432 and the ODBC DSN "EnterpriseTest".
# Connection string for the project's code: Provider=MSDASQL.1;DSN=EnterpriseTest;UID=enterprise;PWD=enterprise
set -euo pipefail
export DEBIAN_FRONTEND=noninteractive

packages="postgresql unixodbc odbc-postgresql"
missing=""
for p in $packages; do dpkg -s "$p" >/dev/null 2>&1 || missing="$missing $p"; done
if [ -n "$missing" ]; then
  apt-get update -qq || true
  apt-get install -y -qq $missing >/dev/null
fi

# Start the first PostgreSQL cluster (create one if the image has none).
version=$(ls /usr/lib/postgresql | sort -V | tail -1)
if [ -z "$(pg_lsclusters -h 2>/dev/null | awk -v v="$version" '$1==v')" ]; then
  pg_createcluster "$version" main >/dev/null
fi
cluster=$(pg_lsclusters -h | awk -v v="$version" '$1==v {print $2; exit}')
port=$(pg_lsclusters -h | awk -v v="$version" -v c="$cluster" '$1==v && $2==c {print $3; exit}')
if ! pg_lsclusters -h | awk -v v="$version" -v c="$cluster" '$1==v && $2==c {print $4}' | grep -q online; then
  pg_ctlcluster "$version" "$cluster" start
fi
for i in $(seq 1 30); do pg_isready -h 127.0.0.1 -p "$port" -q && break; sleep 1; done
pg_isready -h 127.0.0.1 -p "$port"

psql_admin() { runuser -u postgres -- psql -p "$port" -v ON_ERROR_STOP=1 -tAc "$1"; }
if [ "$(psql_admin "SELECT 1 FROM pg_roles WHERE rolname='enterprise'")" != "1" ]; then
  psql_admin "CREATE ROLE enterprise LOGIN SUPERUSER PASSWORD 'enterprise'"
fi
if [ "$(psql_admin "SELECT 1 FROM pg_database WHERE datname='enterprise'")" != "1" ]; then
  psql_admin "CREATE DATABASE enterprise OWNER enterprise"
fi

# ODBC driver (registered by odbc-postgresql) and the DSN.
if ! grep -q '^\[PostgreSQL Unicode\]' /etc/odbcinst.ini 2>/dev/null; then
  driver=$(find /usr/lib -name psqlodbcw.so | head -1)
  printf '\n[PostgreSQL Unicode]\nDescription=PostgreSQL ODBC driver (Unicode version)\nDriver=%s\n' "$driver" >> /etc/odbcinst.ini
fi
if ! grep -q '^\[EnterpriseTest\]' /etc/odbc.ini 2>/dev/null; then
  cat >> /etc/odbc.ini <<INI

[EnterpriseTest]
Description=Enterprise test database (PostgreSQL)
Driver=PostgreSQL Unicode
Servername=127.0.0.1
Port=$port
Database=enterprise
INI
fi
echo "Provider=MSDASQL.1;DSN=EnterpriseTest;UID=enterprise;PWD=enterprise" > /tmp/db-ready
echo "testdb ready: $(cat /tmp/db-ready)"
