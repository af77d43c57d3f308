#!/bin/bash
# bash run.sh start: installs what is missing, builds, starts PostgreSQL (schema and seed data loaded
#                    afresh) and the site on http://127.0.0.1:8080, and prints the sign-in URL.
# bash run.sh test:  the same, then runs the tests against the running site.
set -e
cd "$(dirname "$0")"
ROOT=$PWD
export MONO_IOMAP=all
{ command -v fastcgi-mono-server4 && command -v nginx && command -v pg_ctlcluster; } >/dev/null || {
    apt-get update
    DEBIAN_FRONTEND=noninteractive apt-get install -y mono-fastcgi-server4 nginx-light postgresql
}
dotnet build src/App.vbproj
pg_ctlcluster 15 main start 2>/dev/null || true
su postgres -c "psql -q" <<'SQL'
DROP DATABASE IF EXISTS lab WITH (FORCE);
DO $$ BEGIN IF NOT EXISTS (SELECT FROM pg_roles WHERE rolname = 'lab') THEN CREATE ROLE lab LOGIN PASSWORD 'lab'; END IF; END $$;
CREATE DATABASE lab OWNER lab;
SQL
PGPASSWORD=lab psql -q -h 127.0.0.1 -U lab -d lab -v ON_ERROR_STOP=1 -f db/schema.sql -f stubs/seed.sql
pkill -f fastcgi-mono-server4 && while pgrep -f fastcgi-mono-server4 >/dev/null; do sleep 0.5; done
nohup fastcgi-mono-server4 /applications=/:"$ROOT/src" /socket=tcp:127.0.0.1:9000 >/tmp/lab-fastcgi.log 2>&1 &
cat >/tmp/lab-nginx.conf <<CONF
pid /tmp/lab-nginx.pid;
error_log /tmp/lab-nginx.log;
events {}
http {
    server {
        listen 127.0.0.1:8080;
        root $ROOT/src;
        location / {
            fastcgi_pass 127.0.0.1:9000;
            include /etc/nginx/fastcgi_params;
            fastcgi_param PATH_INFO "";
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
        }
    }
}
CONF
nginx -s stop -c /tmp/lab-nginx.conf 2>/dev/null || true; sleep 1
nginx -c /tmp/lab-nginx.conf
PAGE="/LabResult/BloodGroupDetermResultEntry.aspx?BmcSlno=B100%26bmcCnt=1%26PdCode=L101%26Pdsubcode=L101"
for i in $(seq 90); do curl -sf -o /dev/null "http://127.0.0.1:8080/Login.aspx" && break; sleep 1; done
curl -sf -o /dev/null "http://127.0.0.1:8080/Login.aspx"
echo "Sign in and open the page: http://127.0.0.1:8080/Login.aspx?HoCode=H1&UserCode=U1&UserName=Anita&LbCode=LB1&OutletCode=LB1&ReturnUrl=$PAGE"
if [ "$1" = test ]; then dotnet test tests; fi
