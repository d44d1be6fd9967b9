#!/bin/bash
# Builds the page, starts MariaDB on 127.0.0.1:3306 with the schema and the sample rows, then
# mono-fastcgi-server4 behind nginx: http://127.0.0.1:8080/SearchDocumentTemplate.aspx
set -eu
cd "$(dirname "$0")"
data=$PWD/.data
dotnet build src/App.vbproj -nologo -v q
# stop what an earlier start left running
pkill -f fastcgi-mono-server4 || true
nginx -p "$data/nginx/" -c "$PWD/nginx.conf" -s stop 2> /dev/null || true
mariadb-admin --socket="$data/mysql.sock" shutdown 2> /dev/null || true
mkdir -p "$data/nginx"
[ -d "$data/mysql" ] || mariadb-install-db --user=root --datadir="$data/mysql" > /dev/null 2>&1
setsid mariadbd --user=root --datadir="$data/mysql" --socket="$data/mysql.sock" --bind-address=127.0.0.1 --port=3306 \
  --skip-name-resolve --log-error="$data/mysql.err" > /dev/null 2>&1 < /dev/null &
mariadb-admin --socket="$data/mysql.sock" --wait=30 ping > /dev/null
sql="mariadb --socket=$data/mysql.sock"
for db in inventory inventory_hq; do
  $sql -e "DROP DATABASE IF EXISTS $db; CREATE DATABASE $db CHARACTER SET utf8mb4"
  $sql $db < src/App_Data/schema.sql
done
$sql < tests/data.sql
$sql -e "CREATE USER IF NOT EXISTS inventory@'127.0.0.1' IDENTIFIED BY 'inventory'; GRANT ALL ON \`inventory%\`.* TO inventory@'127.0.0.1'"
MONO_IOMAP=all setsid fastcgi-mono-server4 /applications=/:"$PWD/src" /socket=tcp:127.0.0.1:9000 > "$data/fastcgi.log" 2>&1 < /dev/null &
nginx -p "$data/nginx/" -c "$PWD/nginx.conf"
# the first request compiles the page
curl -sf -o /dev/null --retry 30 --retry-connrefused --retry-delay 1 "http://127.0.0.1:8080/SearchDocumentTemplate.aspx?DocumentTypeID=0&LangID=1"
echo "serving http://127.0.0.1:8080/SearchDocumentTemplate.aspx"
