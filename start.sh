#!/usr/bin/env bash
# Builds the page and starts the site with all it needs, as root: PostgreSQL with the database, its
# login, schema and sample data; the domain controller stand-in on 127.0.0.1:636 with a self-signed
# certificate for localhost that Mono trusts; Mono's fastcgi server; nginx on 127.0.0.1:8080.
# Run it again to restart. Logs, keys and certificates go to run/.
set -euo pipefail
cd "$(dirname "$0")"
top=$(pwd)
mkdir -p run

dotnet build src/App.vbproj -nologo -v q
dotnet build stubs/DomainController/DomainController.vbproj -nologo -v q

# Database: created with schema and sample data when missing.
pg_lsclusters -h 15 main | grep -q online || pg_ctlcluster 15 main start
as_postgres() { (cd / && runuser -u postgres -- "$@"); }
if [ -z "$(as_postgres psql -tAc "SELECT 1 FROM pg_roles WHERE rolname = 'resetportal'")" ]; then
  as_postgres psql -qc "CREATE ROLE resetportal LOGIN PASSWORD 'resetportal'"
fi
if [ -z "$(as_postgres psql -tAc "SELECT 1 FROM pg_database WHERE datname = 'resetportal'")" ]; then
  as_postgres createdb -O resetportal resetportal
  PGPASSWORD=resetportal psql -h localhost -U resetportal -d resetportal -q -v ON_ERROR_STOP=1 \
    -f src/App_Data/schema.sql -f src/App_Data/sample-data.sql
fi

# The domain controller's certificate: Mono reads only legacy PFX files, and trusts what cert-sync adds.
if [ ! -f run/dc.pfx ]; then
  openssl req -x509 -newkey rsa:2048 -nodes -days 3650 -subj "/CN=localhost/OU=$(openssl rand -hex 8)" -addext subjectAltName=DNS:localhost \
    -keyout run/dc.key -out run/dc.pem 2>/dev/null
  openssl pkcs12 -export -legacy -in run/dc.pem -inkey run/dc.key -out run/dc.pfx -passout pass:
fi
cert-sync --quiet --user run/dc.pem

stop() { if [ -f "run/$1.pid" ]; then kill "$(cat "run/$1.pid")" 2>/dev/null || true; rm -f "run/$1.pid"; fi; }
stop dc; stop fastcgi; stop nginx
sleep 1
setsid mono stubs/DomainController/bin/Debug/net48/DomainController.exe 127.0.0.1 636 run/dc.pfx 'EXAMPLECORP\svc-reset:Reset-2026!' \
  </dev/null >run/dc.log 2>&1 & echo $! >run/dc.pid
setsid fastcgi-mono-server4 /applications=/:"$top/src/" /socket=tcp:127.0.0.1:9000 </dev/null >run/fastcgi.log 2>&1 & echo $! >run/fastcgi.pid
nginx -p "$top/" -c "$top/nginx.conf"

for port in 636 9000 8080; do
  for _ in $(seq 50); do (echo >/dev/tcp/127.0.0.1/$port) 2>/dev/null && break; sleep 0.2; done
done
echo "The page: http://localhost:8080/admin/passwordresetportal/addomains/add.aspx (sign in as EXAMPLECORP\\admin)"
