#!/usr/bin/env bash
# Installs what is missing, builds, starts PostgreSQL with a fresh database and serves the site
# through nginx and fastcgi-mono-server4 on 127.0.0.1. Run again to start it anew.
# Settings (environment): PORT (8080), FASTCGI_PORT (9000), DB (nursestation),
# SAMPLE_DATA (yes: load src/Database/sample-data.sql), WEB_ROOT (src).
set -euo pipefail
cd "$(dirname "$0")"
PORT=${PORT:-8080} FASTCGI_PORT=${FASTCGI_PORT:-9000} DB=${DB:-nursestation} SAMPLE_DATA=${SAMPLE_DATA:-yes}
WEB_ROOT=$(realpath "${WEB_ROOT:-src}")
RUN=/tmp/nurse-station-$PORT

missing=$(for p in mono-complete mono-fastcgi-server4 nginx-light postgresql; do dpkg -s $p >/dev/null 2>&1 || echo $p; done)
if [ -n "$missing" ]; then
    apt-get update -q && DEBIAN_FRONTEND=noninteractive apt-get install -y -q $missing
fi
dotnet build src/App.vbproj -nologo -v:q

# PostgreSQL: the first cluster, a login role for the site, and the database made anew.
read -r pg_version pg_cluster pg_port _ < <(pg_lsclusters -h | head -n 1)
pg_ctlcluster "$pg_version" "$pg_cluster" start 2>/dev/null || true
psql_() { runuser -u postgres -- psql -q -v ON_ERROR_STOP=1 -p "$pg_port" "$@"; }
psql_ -c "DO \$\$BEGIN CREATE ROLE nursestation LOGIN PASSWORD 'nursestation'; EXCEPTION WHEN duplicate_object THEN NULL; END\$\$"
psql_ -c "DROP DATABASE IF EXISTS $DB WITH (FORCE)" -c "CREATE DATABASE $DB OWNER nursestation"
sql=(-f src/Database/schema.sql)
[ "$SAMPLE_DATA" = yes ] && sql+=(-f src/Database/sample-data.sql)
PGPASSWORD=nursestation psql -q -v ON_ERROR_STOP=1 -h 127.0.0.1 -p "$pg_port" -U nursestation -d "$DB" "${sql[@]}"

# The site: stop what an earlier run left, then fastcgi-mono-server4 behind nginx.
mkdir -p "$RUN"
for pidfile in "$RUN/fastcgi.pid" "$RUN/nginx.pid"; do
    [ -f "$pidfile" ] && kill "$(cat "$pidfile")" 2>/dev/null && sleep 1
    rm -f "$pidfile"
done
sed -e "s|@PREFIX@|$RUN|g" -e "s|@PORT@|$PORT|g" -e "s|@ROOT@|$WEB_ROOT|g" -e "s|@FASTCGI@|$FASTCGI_PORT|g" \
    deploy/nginx.conf > "$RUN/nginx.conf"
setsid nohup fastcgi-mono-server4 /applications=/:"$WEB_ROOT" /socket=tcp:127.0.0.1:"$FASTCGI_PORT" \
    > "$RUN/fastcgi.log" 2>&1 < /dev/null & echo $! > "$RUN/fastcgi.pid"
nginx -p "$RUN" -e "$RUN/nginx-error.log" -c "$RUN/nginx.conf"
for _ in $(seq 60); do
    curl -sf -o /dev/null "http://127.0.0.1:$PORT/Login.aspx" && break
    sleep 1
done

today=$(date +%d/%m/%Y)
page="/NS/PatientMenu.aspx?pt_no=P0001&IpNo=IP1001&AdmitDate=$today&DoCode=D01&VisitDate=$today&IpcCurStatus=ADM&ou_code=W1&CallFrom=&frm="
echo "Site running at http://127.0.0.1:$PORT (database $DB). Sign in as the sample nurse and open the page:"
echo "http://127.0.0.1:$PORT/Login.aspx?HoCode=H01&UserCode=NURSE1&UserName=Nurse%20One&ReturnUrl=$(python3 -c 'import sys,urllib.parse;print(urllib.parse.quote(sys.argv[1],safe=""))' "$page")"
