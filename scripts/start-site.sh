#!/bin/bash
# Starts the web site: builds 003_JalveZo (with 005 and the stand-ins) and 001_ZalleVio, assembles the
# site folder out/site (003's markup, Global.asax and web.config at the root, 001's markup under Admin/,
# bin/ with the built assemblies), starts MariaDB with the SQL Server stand-in (scripts/start-db.sh),
# then Mono's ASP.NET (fastcgi-mono-server4) behind nginx on http://127.0.0.1:${SITE_PORT:-8080}/.
# "scripts/start-site.sh stop" stops the site's two servers. Logs: out/run/.
set -u
cd "$(dirname "$0")/.."
root=$(pwd)
port=${SITE_PORT:-8080}
fcgi=${SITE_FCGI_PORT:-9000}
site=$root/out/site
run=$root/out/run

stop() {
  [ -f "$run/nginx.pid" ] && kill "$(cat "$run/nginx.pid")" 2>/dev/null
  [ -f "$run/fcgi.pid" ] && kill "$(cat "$run/fcgi.pid")" 2>/dev/null
  rm -f "$run/nginx.pid" "$run/fcgi.pid"
  sleep 1
}
if [ "${1:-}" = "stop" ]; then stop; exit 0; fi

# What a new machine lacks (Debian packages).
need=""
for p in curl mono-runtime mono-fastcgi-server4 nginx-light libmono-system-web4.0-cil libmono-system-web-services4.0-cil \
         libmono-system-data4.0-cil libmono-system-drawing4.0-cil libmono-system-xml-linq4.0-cil \
         libmono-system-web-extensions4.0-cil mariadb-server unixodbc odbc-mariadb; do
  dpkg -s "$p" >/dev/null 2>&1 || need="$need $p"
done
if [ -n "$need" ]; then
  apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $need >/dev/null || { echo "apt-get install failed:$need"; exit 1; }
fi

dotnet build 003_JalveZo/src/JalveZo.vbproj -nodeReuse:false -clp:ErrorsOnly -v:quiet || { echo "build of 003_JalveZo failed"; exit 1; }
dotnet build 001_ZalleVio/src/ZalleVio.vbproj -nodeReuse:false -clp:ErrorsOnly -v:quiet || { echo "build of 001_ZalleVio failed"; exit 1; }

stop
rm -rf "$site"; mkdir -p "$site/bin" "$site/Admin" "$run"
copy_markup() {  # $1 = source folder, $2 = destination folder
  (cd "$1" && find . \( -path ./bin -o -path ./obj \) -prune -o -type f \
     \( -iname '*.aspx' -o -iname '*.ascx' -o -iname '*.master' -o -iname '*.asmx' -o -iname '*.ashx' \
        -o -iname 'Global.asax' -o -iname 'web.config' -o -path './App_Themes/*' -o -iname '*.js' -o -iname '*.css' \
        -o -iname '*.png' -o -iname '*.gif' -o -iname '*.htm' -o -iname '*.jpg' \) -print) |
  while read -r f; do mkdir -p "$2/$(dirname "$f")"; cp "$1/$f" "$2/$f"; done
}
copy_markup 003_JalveZo/src "$site"
copy_markup 001_ZalleVio/src "$site/Admin"
cp 001_ZalleVio/src/bin/Debug/*.dll "$site/bin/"; cp 003_JalveZo/src/bin/Debug/*.dll "$site/bin/"
mkdir -p "$site/Data/Thumbnail" "$site/TempReports"
# DataExport's Export button starts ZenmerelDataExporter.exe from the site's folder: its stand-in goes there.
dotnet build stubs/ZenmerelDataExporter/ZenmerelDataExporter.vbproj -nodeReuse:false -clp:ErrorsOnly -v:quiet >/dev/null && cp stubs/ZenmerelDataExporter/bin/Debug/ZenmerelDataExporter.exe* "$site/"

[ -x scripts/start-db.sh ] && { scripts/start-db.sh || { echo "start-db.sh failed"; exit 1; }; }

# Mono compiles the Language="vb" pages with vbnc: ours (scripts/vbnc) comes first on PATH.
# Its compiled pages go under out/run/tmp.
mkdir -p "$run/tmp"
export PATH="$root/scripts:$PATH" MONO_IOMAP=all ODBCINI="$root/scripts/odbc.ini"
TMPDIR="$run/tmp" setsid fastcgi-mono-server4 /applications=/:"$site" /socket=tcp:127.0.0.1:$fcgi /printlog=True \
  >"$run/fcgi.log" 2>&1 < /dev/null &
echo $! > "$run/fcgi.pid"
sed -e "s|@RUN@|$run|g;s|@PORT@|$port|g;s|@FCGI@|$fcgi|g" scripts/nginx-site.conf > "$run/nginx.conf"
nginx -c "$run/nginx.conf" -p "$run" || { echo "nginx failed"; exit 1; }

# The first request compiles the pages; wait until the logon page answers.
for i in $(seq 1 90); do
  code=$(curl -s -o /dev/null -w '%{http_code}' "http://127.0.0.1:$port/logon.aspx")
  [ "$code" = 200 ] && { echo "site running: http://127.0.0.1:$port/  (logs: $run)"; exit 0; }
  sleep 2
done
echo "site did not answer on port $port (last status $code); see $run/fcgi.log"; exit 1
