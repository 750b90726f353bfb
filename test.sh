#!/usr/bin/env bash
# On a fresh machine of this kind, as root: installs what is missing, starts PostgreSQL, creates
# the database from the schema (with the README's example data), builds the site and the sign-in
# stand-in, starts the site (start.sh) and runs the tests against it.
set -euo pipefail
cd "$(dirname "$0")"
export DEBIAN_FRONTEND=noninteractive MONO_IOMAP=all
apt-get update
apt-get install -y mono-devel mono-fastcgi-server4 nginx-light postgresql libjs-jquery curl
pg_ctlcluster 15 main status >/dev/null 2>&1 || pg_ctlcluster 15 main start
su postgres -c "psql -tAc \"SELECT 1 FROM pg_roles WHERE rolname = 'labresult'\" | grep -q 1 || psql -qc \"CREATE ROLE labresult LOGIN PASSWORD 'labresult'\""
su postgres -c "psql -qc 'DROP DATABASE IF EXISTS labresult WITH (FORCE)' -c 'CREATE DATABASE labresult OWNER labresult'"
PGPASSWORD=labresult psql -q -v ON_ERROR_STOP=1 -h 127.0.0.1 -U labresult labresult -f src/App_Data/schema.sql -f src/App_Data/example.sql
dotnet build src/App.vbproj
dotnet build stubs/SignIn.vbproj
./start.sh
dotnet test tests
